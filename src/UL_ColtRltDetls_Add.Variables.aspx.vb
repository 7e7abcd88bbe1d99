' Declares the page-wide fields of the UL_ColtRltDetls_Add page class, which are helper objects, a
' delimiter, an error-message XML fragment, two flags and two page names, all created afresh for
' each page instance.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Web

Imports WELNONOFRW.FRW.TTErrorHandler

Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTOBJModelInstance
Imports WELNONOFRW.FRW.TTDataAccessLayer

Imports System.Web.Configuration

Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTAuditTrail

Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line, or this call would run on Nothing and fail.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New Data.DataSet

    ''' <summary>
    ''' Starts as an ERRMSG element with no content.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New DAL_AuditTrial

    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_CollDetl
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page names are plain relative file names with no folder part.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_ColtRltDetls_View.aspx"
    Dim StrAddPageName As String = "UL_ColtRltDetls_Add.aspx"

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
