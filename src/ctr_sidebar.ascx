<%@ Control Language="C#" AutoEventWireup="false" Inherits="Qv_Hoteles.ctr_sidebar" %>
<nav><a href="Procesos_hoteles.aspx">Procesos hoteles</a></nav>
