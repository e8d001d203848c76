<%@ Control Language="C#" AutoEventWireup="false" Inherits="Qv_Hoteles.sidebar_right" %>
<aside></aside>
