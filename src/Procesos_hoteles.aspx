<%-- Language="C#" only because Mono on Linux has no Visual Basic compiler for pages: this file holds markup alone. --%>
<%@ Page Language="C#" AutoEventWireup="false" Inherits="Qv_Hoteles.Procesos_hoteles" %>
<%@ Register TagPrefix="qv" TagName="header" Src="ctr_header.ascx" %>
<%@ Register TagPrefix="qv" TagName="sidebar" Src="ctr_sidebar.ascx" %>
<%@ Register TagPrefix="qv" TagName="footer" Src="ctr_footer.ascx" %>
<%@ Register TagPrefix="qv" TagName="sidebar_right" Src="sidebar_right.ascx" %>
<!DOCTYPE html>
<html>
<head><title>Procesos hoteles</title></head>
<body>
<form id="frm_procesosID" runat="server">
<qv:header ID="ctrheaderID" runat="server" />
<qv:sidebar ID="ctrsidebar" runat="server" />
<p>Expediente <asp:TextBox ID="txt_expID" runat="server" AutoPostBack="true" /></p>
<p>Orden de servicio <input type="text" id="inp_odnsvcioID" runat="server" /></p>
<p>Factura <input type="text" id="inp_factqvID" runat="server" /></p>
<p>Orden de pago <input type="text" id="inp_odnpagoID" runat="server" /></p>
<p>Cliente <input type="text" id="inp_clienteID" runat="server" /></p>
<p>Hotel <input type="text" id="inp_proveeID" runat="server" /></p>
<p>Pasajero <input type="text" id="inp_paxID" runat="server" /></p>
<p>Check-in <input type="text" id="inp_fecinID" runat="server" /></p>
<p>Check-out <input type="text" id="inp_fecoutID" runat="server" /></p>
<p><asp:FileUpload ID="File_archID" runat="server" /> <button id="btnadjID" runat="server">Adjuntar</button></p>
<div id="dv_errorID" runat="server" visible="false"><asp:Label ID="lbl_errorID" runat="server" /></div>
<div id="dv_successID" runat="server" visible="false"><asp:Label ID="lbl_successID" runat="server" /></div>
<asp:GridView ID="Grdvw_archID" runat="server" AutoGenerateColumns="false">
<Columns><asp:BoundField DataField="archivo" HeaderText="Archivo" /></Columns>
</asp:GridView>
<qv:footer ID="ctrfooterID" runat="server" />
<qv:sidebar_right ID="ctrsidebarRigthID" runat="server" />
</form>
</body>
</html>
