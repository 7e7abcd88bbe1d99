' Runs component setup when the page initializes and makes the hidden button call fnOnProcessStart
' when clicked; any failure is logged and sent to an error page.
Imports WELNONOFRW.FRW

Partial Public Class UL_AcctSchDetl_View
    Inherits System.Web.UI.Page

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        Try
            InitializeComponent()
            btnHidden.Attributes.Add("onclick", "fnOnProcessStart();")
        Catch Excpn As Exception
            TTErrorHandler.ExceptionManager.Publish(Excpn)
            ' The message is kept in session so it is still available after the redirect.
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
