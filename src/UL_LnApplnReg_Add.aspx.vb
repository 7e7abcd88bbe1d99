' Declares the server controls and page-level fields of a partial ASP.NET page class whose markup
' and event logic lie outside this part. The fields are created when the page instance is built,
' before any page event runs. Several fields are helper objects from the data-access, framework
' and security libraries. Their initializers run top to bottom, so one field can depend on another
' declared above it.
#Region "Namespace Import"

Imports WELNONO.OM_Loans

Imports WELNONO.DAL_WELNONO
Imports System.Data
Imports WELNONOFRW.FRW

#End Region
Partial Public Class UL_LnApplnReg_Add : Inherits System.Web.UI.Page

#Region "Controls"

    ''' <summary>
    ''' These labels and the HTML controls below are Protected WithEvents, so the page's markup can
    ''' bind them by ID and handlers can attach through Handles clauses.
    ''' </summary>
    Protected WithEvents VTTDDateoffinalDisb_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDateoffirstDisb_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDEVC_Sent_HO_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDInspectionDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDLSONODate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDReceiptDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDSancDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDServDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTNLoanAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTNSancAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAppLName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTCusID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTJointID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTLANo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTMemberNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTMemLName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTMemNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPrdID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPrdName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Declared as HTML server controls rather than WebControls, so they render as plain input and
    ''' div elements that still run on the server.
    ''' </summary>
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Class Level Variable Declaration"

    ''' <summary>
    ''' This must stay above StrSeperator, because field initializers run in declaration order. If
    ''' it were moved below, FnGetDelimiter would be called on Nothing and page construction would
    ''' throw a NullReferenceException.
    ''' </summary>
    Private objUIFunctions As clsUIFunctions = New clsUIFunctions()
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    Private dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so it carries no message until one is placed inside it.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    Private dsFlds As DataSet
    Private objAudTrl As WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial = New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Private objXmlMsg As WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage = New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage  'CREATE OBJECT OF MAIN PAGE (MANAGER) CLASS
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is dimensioned or assigned.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private StrScrType As String
    Private objOMan As New OM_LnApplnReg 'CREATE OBJECT OF OM_LnApplnReg CLASS OF OM_LNAPPLNREG.VB
    Private IsChildPage As Boolean
    Private ActionTag As String
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip

    ''' <summary>
    ''' The page names below are fixed strings set for every page instance, and blnHasChildPage
    ''' starts False.
    ''' </summary>
    Private blnHasChildPage As Boolean = False
    Private StrOpenPageName As String = "UL_LnApplnReg_View.aspx"
    Private StrAddPageName As String = "UL_LnApplnReg_Add.aspx"

#End Region


End Class
