' Declares the server-side state of an ASP.NET page: helper objects created as field initializers,
' a few flags and strings, and protected WithEvents fields for the page's controls. All of these
' are instance fields, and ASP.NET builds a new page object for every request, so none of them
' keeps a value from one request to the next on its own. The field initializers run in declaration
' order when the page object is constructed, before any page event fires.
Imports System.Xml
Imports System.Web
Imports System.Object
Imports System.EventArgs
Imports TTDAL = WELNONOFRW.FRW.TTDataAccess
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONO.DAL_WELNONO.clsWELNONO
Imports TTSecurityHelper = WELNONOFRW.FRW.TTSessionHelper
Imports TTAuditTrail = WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.OM_Loans
Imports TTMail = WELNONOFRW.FRW.TTMail


Partial Class UL_LON_SecValue
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "***** DEVELOPER DECLARATIONS *****"
    ''' <summary>
    ''' Each helper object below is created anew with every page instance, which means once per
    ''' request.
    ''' </summary>
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Relies on objUIFunctions being declared above it, because VB runs field initializers in
    ''' declaration order. Moving this line above that field would call the method on Nothing, and
    ''' page construction would throw.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so any code that reads it before an error is set gets a
    ''' well-formed XML fragment with no text.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Defaults to False, and nothing in these declarations ever sets it to True.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Loans.OM_LON_SecValue
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both this name and StrAddPageName hold this page's own file name.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_LON_SecValue.aspx"
    Dim StrAddPageName As String = "UL_LON_SecValue.aspx"
#End Region


    ''' <summary>
    ''' ASP.NET fills these protected fields with the markup controls whose IDs match their names.
    ''' WithEvents lets handlers bind to their events through Handles clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label

    Protected WithEvents LTSancamt As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDisb As System.Web.UI.WebControls.Label
    Protected WithEvents LTFirdis As System.Web.UI.WebControls.Label
    Protected WithEvents LTXLasdis As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctsta As System.Web.UI.WebControls.Label
    Protected WithEvents LblAccstatNpa As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDTMSEC As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDTSSEC As System.Web.UI.WebControls.Label
    Protected WithEvents TXTSecID As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTPropID As System.Web.UI.WebControls.Label
    Protected WithEvents LBLUpdate As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These two fields use a custom date control type rather than a standard TextBox.
    ''' </summary>
    Protected WithEvents TTDTCSEC As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDateason As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TXTMSEC As TextBox
    Protected WithEvents TXTSSEC As TextBox
    Protected WithEvents TXTPropID As TextBox
    Protected WithEvents lblfilename As TextBox
    Protected WithEvents TXTLasupd As TextBox
    Protected WithEvents Txtlstappr As TextBox

    Protected WithEvents LTXTRezVal As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTLinkaccts As Label
    Protected WithEvents LTXTLatitude As Label
    Protected WithEvents LTXTLongitude As Label
    Protected WithEvents LTXTMarket As Label
    Protected WithEvents LBLAsondate As Label
    Protected WithEvents LBLMarBui As Label

    Protected WithEvents TXTRezVal As TextBox
    Protected WithEvents TXTlinkaccts As TextBox
    Protected WithEvents TXTLatitude As TextBox
    Protected WithEvents TXTLongitude As TextBox
    Protected WithEvents TXTMarketval As TextBox
    Protected WithEvents Txtasondate As TextBox
    Protected WithEvents TXTMarBui As TextBox
    Protected WithEvents Txttotsec As TextBox
    Protected WithEvents TXTProp As TextBox

    Protected WithEvents TXTTBulk As TextBox
    Protected WithEvents LTTDTBulk As Label
    Protected WithEvents TXTBuilderName As TextBox
    Protected WithEvents TXTProjectName As TextBox
    Protected WithEvents TXTSpecify As TextBox

End Class
