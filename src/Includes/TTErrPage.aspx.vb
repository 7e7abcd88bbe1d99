' The page every handler's Catch block redirects to: it shows the message left in Session("TTErrMsg").
Public Class TTErrPage
    Inherits System.Web.UI.Page

    Protected LblErrMsg As Label

    Private Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        LblErrMsg.Text = Server.HtmlEncode(CStr(Session("TTErrMsg")))
    End Sub

End Class
