' Runs component setup when the page initializes; if setup throws, publishes the exception, stores
' an error message in session and redirects to the shared error page.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW

Partial Public Class UL_ColtRltDetls_View
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' In a VB Catch block, Err holds the caught exception, so this number and description
            ' come from ex.
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg( _
                Err.Number, Err.Description, strlang)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
