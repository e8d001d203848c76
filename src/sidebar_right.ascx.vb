Public Class sidebar_right
    Inherits System.Web.UI.UserControl
End Class
