<%@ Control Language="C#" AutoEventWireup="false" Inherits="Qv_Hoteles.ctr_footer" %>
<footer>QvHoteles</footer>
