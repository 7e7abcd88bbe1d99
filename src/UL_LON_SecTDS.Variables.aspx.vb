' Holds the instance fields shared by the other parts of the UL_LON_SecTDS page class: helper,
' data-access, security, audit, XML-message and error-handling objects, plus a few strings and
' flags. Each field is created anew with every page instance, so its value does not carry over
' from one request to the next on its own.
Imports System.Data
Imports System.Data.SqlClient
Imports WELNONOFRW.FRW.TTAudittrail
Imports System.Web
Imports System.Web.UI.WebControls.Parameter
Imports WELNONOFRW.FRW.TTExePackage
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Xml
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW.TTErrorHandler
Imports DAL_LOANS
Imports WELNONOFRW.FRW.TTCalendar
Imports DAL_LOANS.DAL_LONCommon.ClsDynamicGrid.RwClassDynamicGridInput
Imports WELNONOFRW.FRW.TTDAL
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.OM_Loans
Imports WELNONO.DAL_WELNONO
Imports DAL_LOANS.DAL_SAMCommon
Imports DAL_LOANS.DAL_LONCommon
Imports DAL_LOANS.DAL_LONCommon.ClsAlloc
Imports DAL_LOANS.DAL_LONCommon.ClsOverDueInt
Imports DAL_LOANS.DAL_LONCommon.FormGLInterface
Imports DAL_LOANS.DAL_LONCommon.FormSI_Interface
Imports DAL_LOANS.DAL_LONCommon.Loan_Calendar
Imports DAL_LOANS.DAL_LONCommon.ClsDisbursementStructure
Imports DAL_LOANS.DAL_LONCommon.ClsDisbursementMargin
Imports DAL_LOANS.DAL_LONCommon.ClsFeesAndCharge
Imports DAL_LOANS.DAL_LONCommon.clsTransactionStructure
Imports DAL_LOANS.DAL_LONCommon.ClsTAccount
Imports DAL_LOANS.DAL_LONCommon.ClsProductDivergence
Imports DAL_LOANS.DAL_LONCommon.ClsRepaymentSchedule
Imports DAL_LOANS.DAL_LONCommon.ClsInterestMasters

Imports DAL_LOANS.DAL_LOANMasters
Imports OM_LOANS.OM_LONCommon

Partial Public Class UL_LON_SecTDS
    Inherits System.Web.UI.Page

#Region "Variable Declaration"
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line; if it moved below, it would still be Nothing when FnGetDelimiter is called here.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim StrChildScreenID As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_LON_SecTDS
    Dim objErr As New ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objEncoder As New Encoder
    Dim blnHasChildPage As Boolean = True
    ''' <summary>
    ''' StrAddPageName names this same page, while StrOpenPageName names a separate view page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_SecuredLoan_View.aspx"
    Dim StrAddPageName As String = "UL_LON_SecTDS.aspx"
    Dim ObjDAL As New DAL_SAMCommon
#End Region

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
