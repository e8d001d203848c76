Public Class ctr_header
    Inherits System.Web.UI.UserControl
End Class
