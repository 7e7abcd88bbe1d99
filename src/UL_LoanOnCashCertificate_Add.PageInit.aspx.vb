Option Strict Off
Imports System.Web.UI.Page

Partial Public Class UL_LoanOnCashCertificate_Add

    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'NOTE: The following procedure is required by the Web Form Designer
    'Do not modify it using the code editor.
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        ' Any failure while the controls are being set up sends the user to the error page instead
        ' of letting the exception escape the Init stage.
        Try

            InitializeComponent()

        Catch ex As Exception
            ' The exception is published before the redirect, because Response.Redirect ends the
            ' response and no code after it runs.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Inside a Catch block, Visual Basic fills Err from the caught exception, so
            ' Err.Number and Err.Description describe ex. The message is placed in Session because
            ' the error page is a separate request and can only read it from there. It must be
            ' stored before the redirect below.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            ' The path starts with a slash, so it resolves from the site root and does not depend
            ' on this page's folder. Response.Redirect ends the request here, so this must stay
            ' the last step in the handler.
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
