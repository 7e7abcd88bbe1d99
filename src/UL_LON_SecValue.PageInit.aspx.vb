' Runs the page's component setup at Init; on failure, logs the exception, saves an error message
' in session and redirects to the error page.
Option Strict Off
Imports TTDateWeb
Imports System.IO.Directory
Imports System.Web
Partial Class UL_LON_SecValue
    Inherits System.Web.UI.Page

    Private Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Set before the redirect, which ends this response.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
