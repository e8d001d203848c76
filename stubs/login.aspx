<%-- Sign-in stand-in, not the real sign-in page: see login.aspx.vb. --%>
<%@ Page Language="C#" AutoEventWireup="false" Inherits="Qv_Hoteles.login" %>
