Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports system.data
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports WELNONO.OM_Loans
Imports WELNONO.DAL_Loans
Imports ClosedXML.Excel.XLWorkbook

Partial Public Class UL_SecuredLoan_Add
    Inherits System.Web.UI.Page

    '-------------------------------------------------------------------------
    'UL_SecuredLoan_Add.aspx
    'Last Updated on 17/10/2011


#Region "Form Designer Generated Code"

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    'Instantiate the object
    Dim objUIFunctions As New clsUIFunctions
    'Get the delimiter 
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    ''' <summary>
    ''' A new page object is built for every request, postbacks included, so this field and those
    ''' below start over each time. Nothing stored in them survives to the next postback.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string, so it is already well-formed
    ''' XML before any error is added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Reset to False with each new page object, so a True set during one request is gone by the
    ''' next.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False

    ''' <summary>
    ''' Each of these helpers is constructed whenever the page is, so any work their constructors do
    ''' runs on every request, whether or not that request uses it.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_AcctCreation
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = True

    Dim StrOpenPageName As String = "UL_SecuredLoan_View.aspx" '-- Should display the view page when the save operation is a success
    Dim StrAddPageName As String = "UL_SecuredLoan_Add.aspx" '-- Should display the add page when the Add New button is clicked'

    Dim ObjDAL As DAL_SAMCommon = New DAL_SAMCommon()

End Class
