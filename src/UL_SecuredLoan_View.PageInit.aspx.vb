' Runs the page's component setup during Init; on failure it logs the exception, stores an error
' message in session and sends the user to the shared error page.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports OM_LOANS
Imports WELNONOFRW.FRW
Imports TTDataAccess
Imports DAL_LONP = DAL_LOANS.LOANS_CommonTasks
Imports BR_LONP = DAL_LOANS.LOANS_CommonTasks

Partial Public Class UL_SecuredLoan_View
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Err.Number and Err.Description are filled from ex once the Catch is entered.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            ' Redirect ends the response, so later page events never run.
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
