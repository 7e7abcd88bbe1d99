' Runs the page's component setup during Init; if that throws, it logs the exception, saves an
' error message in Session and redirects to the shared error page.
Option Strict On
Option Explicit On

Partial Public Class UL_LnSarfaesi_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            Global.WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' The message is kept in Session because the redirect starts a new request, so local
            ' values are lost.
            Session("TTErrMsg") = Global.WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
