Option Strict On
Option Explicit On


Partial Public Class Procesos_hoteles

    '''<summary>
    '''frm_procesosID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents frm_procesosID As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''ctrheaderID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrheaderID As Global.Qv_Hoteles.ctr_header

    '''<summary>
    '''ctrsidebar control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrsidebar As Global.Qv_Hoteles.ctr_sidebar

    '''<summary>
    '''txt_expID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txt_expID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''inp_odnsvcioID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inp_odnsvcioID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inp_factqvID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inp_factqvID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inp_odnpagoID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inp_odnpagoID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inp_clienteID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inp_clienteID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inp_proveeID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inp_proveeID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inp_paxID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inp_paxID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inp_fecinID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inp_fecinID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''inp_fecoutID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents inp_fecoutID As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''File_archID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents File_archID As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnadjID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnadjID As Global.System.Web.UI.HtmlControls.HtmlButton

    '''<summary>
    '''dv_errorID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dv_errorID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lbl_errorID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_errorID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''dv_successID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents dv_successID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lbl_successID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbl_successID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Grdvw_archID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Grdvw_archID As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''ctrfooterID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrfooterID As Global.Qv_Hoteles.ctr_footer

    '''<summary>
    '''ctrsidebarRigthID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctrsidebarRigthID As Global.Qv_Hoteles.sidebar_right
End Class
