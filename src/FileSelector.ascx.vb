Partial Public Class FileSelector
    Inherits System.Web.UI.UserControl

End Class
