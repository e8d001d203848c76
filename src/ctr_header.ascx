<%@ Control Language="C#" AutoEventWireup="false" Inherits="Qv_Hoteles.ctr_header" %>
<header><h1>QvHoteles</h1></header>
