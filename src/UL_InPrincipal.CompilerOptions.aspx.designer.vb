Option Strict On
Option Explicit On

Partial Public Class UL_InPrincipal
    Inherits System.Web.UI.Page

End Class
