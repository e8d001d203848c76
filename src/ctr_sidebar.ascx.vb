Public Class ctr_sidebar
    Inherits System.Web.UI.UserControl
End Class
