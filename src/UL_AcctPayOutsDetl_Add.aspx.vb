' Holds the per-request state and control declarations for a web form page: helper and data-access
' objects, working strings and data sets, and the page's buttons, text inputs and labels. Only the
' empty designer initializer is defined here, so any behavior comes from other parts of the
' partial class. Field initializers run in the order written, each time the page object is
' created.
Imports System.Xml
Imports Microsoft.VisualBasic
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Data

Partial Public Class UL_AcctPayOutsDetl_Add
    Inherits System.Web.UI.Page

    'Object Declaration
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Runs at construction, after objUIFunctions is created on the line above. Moving this line
    ''' above it would call FnGetDelimiter on Nothing and throw a NullReferenceException.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' Starts as an empty DataSet. In contrast, dsFlds below has no New and stays Nothing until it
    ''' is assigned.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Begins as an empty ERRMSG XML element rather than Nothing, so the string is always a
    ''' well-formed element before any messages are added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Starts False, so no override is allowed unless code sets this flag.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Each of these New objects is created again for every request, because ASP.NET builds a fresh
    ''' page instance per request. None of them carries values across postbacks.
    ''' </summary>
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Private ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' An array of Collection with no bounds, so it is Nothing until a ReDim or an assignment gives
    ''' it elements.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String

    Private objOMan As New OM_Loans.OM_AcctPayOuts
    ''' <summary>
    ''' IsChildPage defaults to False and ActionTag to Nothing until they are assigned.
    ''' </summary>
    Dim IsChildPage As Boolean
    Private ActionTag As String
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Holds the page file names as plain strings: the View page here and this Add page on the next
    ''' line.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_AcctPayOutsDetl_View.aspx"
    Dim StrAddPageName As String = "UL_AcctPayOutsDetl_Add.aspx"

#Region " Web Form Designer Generated Code"

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Declaring these controls WithEvents lets event handlers attach to them through Handles
    ''' clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' Each TTFTXT button shares its suffix with a TXT text control declared further down, for
    ''' example TTFTXTPrdID and TXTPrdID.
    ''' </summary>
    Protected WithEvents TTFTXTPayOutAcctID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTPayOutBrID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTPayOutType As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTPrdID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTNCreditPercentage As TTtext.FRW.TTtext
    Protected WithEvents TTNSequenceNo As TTtext.FRW.TTtext
    Protected WithEvents TXTAcctID As TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As TTtext.FRW.TTtext
    Protected WithEvents TXTDestAcctName As TTtext.FRW.TTtext
    Protected WithEvents TXTDestAcctNo As TTtext.FRW.TTtext
    Protected WithEvents TXTDestLdgrFolioNo As TTtext.FRW.TTtext
    Protected WithEvents TXTDestMicrNo As TTtext.FRW.TTtext
    Protected WithEvents TXTDestPrdID As TTtext.FRW.TTtext
    Protected WithEvents TXTPayOutAcctID As TTtext.FRW.TTtext
    Protected WithEvents TXTPayOutBrID As TTtext.FRW.TTtext
    Protected WithEvents TXTPayOutType As TTtext.FRW.TTtext
    Protected WithEvents TXTPrdID As TTtext.FRW.TTtext
    ''' <summary>
    ''' The V-prefixed labels follow the same naming, one label per input with a matching suffix,
    ''' such as VTXTAcctID for TXTAcctID.
    ''' </summary>
    Protected WithEvents VGRDGrdAcctPayOut As System.Web.UI.WebControls.Label
    Protected WithEvents VHDNIsOwnBank As System.Web.UI.WebControls.Label
    Protected WithEvents VLBLPayOutPrdID As System.Web.UI.WebControls.Label
    Protected WithEvents VTTNSequenceNo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPayOutAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPayOutBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPayOutType As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPrdID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl



    ''' <summary>
    ''' Because VB identifiers are case-insensitive, these lowercase-v names occupy the same
    ''' namespace as the V-prefixed labels above. Adding a VTXTDest name would therefore clash with
    ''' them.
    ''' </summary>
    Protected WithEvents vTXTDestMicrNo As System.Web.UI.WebControls.Label
    Protected WithEvents vTXTDestPrdID As System.Web.UI.WebControls.Label
    Protected WithEvents vTXTDestLdgrFolioNo As System.Web.UI.WebControls.Label
    Protected WithEvents vTXTDestAcctNo As System.Web.UI.WebControls.Label
    Protected WithEvents vTXTDestAcctName As System.Web.UI.WebControls.Label

#End Region
End Class
