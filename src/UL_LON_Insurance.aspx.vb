' Declares the server-side state of an ASP.NET Web Forms page: helper and data-access objects,
' page-level flags and strings, and references to the page's server controls. Every field
' initializer runs when the page object is built, so each request gets fresh helper instances and
' an empty DataSet, and none of them outlive that request. The constructor is empty, so all setup
' comes from these initializers, which run in declaration order.
#Region "System"
Imports System
Imports System.Resources
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.HTMLControls
Imports System.Web.UI.WebControls
Imports System.Web
#End Region

#Region "User Defined"
Imports Microsoft.VisualBasic
Imports ClosedXML.Excel
Imports System.Data.OleDb
Imports WELNONOFRW.FRW
Imports TTDateWeb.TTControl
Imports TTtext.FRW
#End Region

Partial Class UL_LON_Insurance
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Has no initializer, so it is Nothing until some code assigns it; readers must allow for
    ''' Nothing.
    ''' </summary>
    Dim ActionTag As String
    Private objErr As WELNONOFRW.FRW.TTErrorHandler.ErrorHandler = New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As WELNONOFRW.FRW.TTDeveloper.StrManip = New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Depends on objUIFunctions already existing, which holds only because that field is declared
    ''' on the line above; moving this line above it would make the call run on Nothing and throw
    ''' when the page is constructed.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    Private strlang As String
    ''' <summary>
    ''' A new, table-less DataSet is created for each page instance.
    ''' </summary>
    Private dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG XML element rather than an empty string, so it is well-formed XML
    ''' even before any message is placed in it.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Defaults to False, so overriding stays off unless code turns it on.
    ''' </summary>
    Private blnAllowOverride As Boolean = False
    Private StrXmlCaption As String
    ''' <summary>
    ''' Class-level Dim means Private, so these objects, like the Private fields above, are
    ''' reachable only from inside this page class.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_LON_Insurance
    ''' <summary>
    ''' Starts False, so the page behaves as having no child page until this is set.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page names hold this page's own file name.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_LON_Insurance.aspx"
    Dim StrAddPageName As String = "UL_LON_Insurance.aspx"


    ''' <summary>
    ''' These are Protected WithEvents so ASP.NET can bind each field to the markup control with the
    ''' same ID, and so Handles clauses can attach to that control's events; renaming a field
    ''' without renaming the control breaks that binding.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' An ASP.NET Xml control, which renders an XML document or the result of an XSLT transform.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents LTXTSecID As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDTCSEC As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTFileno As System.Web.UI.WebControls.Label
    Protected WithEvents LTSancamt As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDisb As System.Web.UI.WebControls.Label
    Protected WithEvents LTFirdis As System.Web.UI.WebControls.Label
    Protected WithEvents LTXLasdis As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctsta As System.Web.UI.WebControls.Label
    Protected WithEvents LblAccstatNpa As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDTMSEC As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDTSSEC As System.Web.UI.WebControls.Label
    Protected WithEvents TXTLoanroi As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTPropID As System.Web.UI.WebControls.Label
    Protected WithEvents LBLUpdate As System.Web.UI.WebControls.Label
    Protected WithEvents TXTLoexpdate As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' These date fields use the TTDateWeb control type, not TextBox, so their values are read
    ''' through that control's members, not through a TextBox's Text property.
    ''' </summary>
    Protected WithEvents TTDPocostdt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDPocoendt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDPoprstdt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDPoprendt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLstprdt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDNxtdudt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TXTInsuexeby As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTCommni As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTLoanemi As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Named like a label but declared as a TextBox; the declared type decides which members code
    ''' can use.
    ''' </summary>
    Protected WithEvents lblfilename As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPrpayfr As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPolinomi As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPopapar As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTAddicov As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTAddetail As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTProcessedby As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTId As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTCondet As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTRezVal As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTpolicerno As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTMarket As System.Web.UI.WebControls.Label
    Protected WithEvents LBLAsondate As System.Web.UI.WebControls.Label
    Protected WithEvents LBLMarBui As System.Web.UI.WebControls.Label
    Protected WithEvents TXTRezVal As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTpolicerno As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPolicybene As System.Web.UI.WebControls.TextBox
    Protected WithEvents Txtasondate As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTMarBui As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPremamt As System.Web.UI.WebControls.TextBox
    Protected WithEvents Txttotsec As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTGsttax As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTTopre As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTProp As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Drop-down lists; their values come from the selected item, not from free text.
    ''' </summary>
    Protected WithEvents CBOPolinature As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOPolicycover As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOPrpayfr As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOInsur As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOProperty As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTPolino As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTTDTBulk As System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' The constructor body is empty; field initializers run before it, so all state is already set
    ''' when it runs.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
