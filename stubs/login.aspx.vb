' Sign-in stand-in, not the real sign-in page: it signs every visitor in, as a successful sign-in
' would, by setting Session("bitLogin") = True, and goes on to the processes page.
Public Class login
    Inherits System.Web.UI.Page
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Session("bitLogin") = True
        Response.Redirect("Procesos_hoteles.aspx")
    End Sub
End Class
