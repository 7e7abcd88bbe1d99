' Runs page setup during Init, attaches a client-side click script to the hidden button, and on
' any exception logs it, stores an error message in session and sends the user to a shared error
' page.
Imports System.Web.Services
Imports System.Web.Script.Services

Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports TTDateWeb
Imports System.Web.UI
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports OM_LOANS
Imports DAL_LOANS


Partial Public Class UL_AcctSchDetl_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
            ' Clicking the hidden button calls the browser function fnOnProcessStart.
            btnHidden.Attributes.Add("onclick", "fnOnProcessStart();")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' Session holds the message because the redirect starts a new request, and the error
            ' page can read it from there.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
