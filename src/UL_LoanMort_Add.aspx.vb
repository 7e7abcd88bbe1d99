' Declares the server-side controls and per-request fields of an ASP.NET Web Forms page, with no
' methods of its own. ASP.NET binds each Protected field to the markup control that has the same
' ID, and WithEvents lets Handles clauses attach to that control's events. The Dim fields near the
' end belong to a single page instance, so they start empty on every request.
Imports OM_LOANS
Imports System.Xml
Imports TTDateWeb
Imports TTText.FRW
Imports WELNONOFRW.FRW
Imports System.Data
Imports DAL_LOANS
Imports System.Configuration
Imports System.Web.UI.Page
Imports System.Web.UI

Partial Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' HtmlInputButton is a plain HTML input run at the server, so a click reaches server code only
    ''' through its ServerClick event. It carries no view-state text the way a WebControls.Button
    ''' does.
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
    ''' The Xml web control renders an XML document, optionally through an XSLT transform. Nothing
    ''' is rendered until its document and transform sources are set.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' Label text is kept in view state, so a message set here reappears on a postback unless it is
    ''' cleared.
    ''' </summary>
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputHidden values are posted back with the form, so these fields can pass values
    ''' between browser script and server code across requests. Because the value is client-side, a
    ''' posted value may differ from the value last sent.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Unlike the hidden fields, this text input is visible and editable, but its Value is posted
    ''' back in the same way.
    ''' </summary>
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLCmpName As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' HtmlTableCell exposes a td element to the server, so its InnerText or InnerHtml can be set
    ''' per request. A cell whose Visible property is False is not rendered at all.
    ''' </summary>
    Protected WithEvents tdMenuPath As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedBy As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As System.Web.UI.HtmlControls.HtmlTableCell
    ''' <summary>
    ''' This one is a WebControls.Label rather than a table cell, so its text is kept in view state,
    ''' unlike the sb-prefixed cells around it.
    ''' </summary>
    Protected WithEvents sbProcess As System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BTNADDRESS As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestParameter As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestRate As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepaymentCalc As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNRepaymentSch As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' A DropDownList must have its items bound before the posted SelectedValue can be matched. A
    ''' posted value that is not among the items fails event validation.
    ''' </summary>
    Protected WithEvents CBOCyID As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOBorrower As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntVariance As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSanctnAuth As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSplRateID As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOMortBy As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' CheckBox Checked state is restored from the posted form, and an unchecked box posts nothing
    ''' at all.
    ''' </summary>
    Protected WithEvents CHKAcctLevelAdd As System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKWhetherRepatriate As System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' In a CheckBoxList, any number of items can be selected, so reading the selection means
    ''' looping over Items and testing each Selected flag.
    ''' </summary>
    Protected WithEvents CKLChargeId As System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents DTXTPrdID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAcctID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTTDAOFNOTICEISSEDT_TEXT As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' This field and TTDAOFSALEDT use the TTDateWeb.TTControl.TTDateWeb type instead of a standard
    ''' control. Any date handling depends on that imported type.
    ''' </summary>
    Protected WithEvents TTDAOFNOTICEISSEDT As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents LTTDAOFSALEDT_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDAOFSALEDT_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDAOFSALEDT As TTDateWeb.TTControl.TTDateWeb
    ''' <summary>
    ''' From here down, many inputs appear in groups that share a suffix, such as
    ''' lttsfVALOFPROPERTY, VttsfVALOFPROPERTY and ttsfVALOFPROPERTY. Each group pairs one or two
    ''' Labels with the input, so renaming an input's ID means updating its companion labels and the
    ''' markup as well.
    ''' </summary>
    Protected WithEvents lttsfVALOFPROPERTY As System.Web.UI.WebControls.Label
    Protected WithEvents VttsfVALOFPROPERTY As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The property-value input is declared with the TTtext.FRW.TTtext type rather than a plain
    ''' TextBox.
    ''' </summary>
    Protected WithEvents ttsfVALOFPROPERTY As TTtext.FRW.TTtext
    Protected WithEvents LCBOFMULFINANCE As System.Web.UI.WebControls.Label
    Protected WithEvents VCBOFMULFINANCE As System.Web.UI.WebControls.Label
    Protected WithEvents CBOFMULFINANCE As System.Web.UI.WebControls.DropDownList
    Protected WithEvents LCBOFRAUD As System.Web.UI.WebControls.Label
    Protected WithEvents VCBOFRAUD As System.Web.UI.WebControls.Label
    Protected WithEvents CBOFRAUD As System.Web.UI.WebControls.DropDownList
    Protected WithEvents VTXTDocType As System.Web.UI.WebControls.Label
    Protected WithEvents LTTNDocNum As System.Web.UI.WebControls.Label
    Protected WithEvents VTTNDocNum As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These LTXTGN_ labels have no input that shares their suffix, unlike the grouped labels
    ''' above.
    ''' </summary>
    Protected WithEvents LTXTGN_CustomerInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_LoanInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AccountInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_InterestInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RepaymentInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RemarkInformation As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlGenericControl maps these div elements to the server, so a whole section can be hidden
    ''' or styled from code in a single assignment.
    ''' </summary>
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents VCBOSanctnAuth As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSecId As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPropId As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSecVal As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecId As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPropId As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTSecVal As System.Web.UI.WebControls.Label

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#Region "User Defined Variables"
    '***********************************************************
    'Purpose: To initiate and set the user interface functions.
    '***********************************************************

    Dim strlang As String

    '***********************************************************
    'Purpose: Error string
    '***********************************************************

    '***********************************************************
    'Purpose: to set the flag indicating whether an existing error can be overriden or not
    '***********************************************************

    '***********************************************************
    'Purpose: Error string while getting the return error message
    '***********************************************************
    Dim StrRtnErrMsg As String

    '***********************************************************
    'Purpose: Captions of the screen which are coming from XML
    '***********************************************************
    Dim StrXmlCaption As String

    '***********************************************************
    'Purpose: to hold the XML details schema of the screen
    '***********************************************************
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' ASP.NET creates a new page object on every request, so this DataSet and the other Dim fields
    ''' here are Nothing or empty until assigned during that request. Values that must survive a
    ''' postback have to travel through the hidden inputs or view state.
    ''' </summary>
    Dim dsFlds As DataSet

    '***********************************************************
    'Purpose: Audit trail related objects
    '***********************************************************

    '***********************************************************
    'Purpose: Security related objects
    '***********************************************************

    '***********************************************************
    'Purpose: DAL object of the screen
    '***********************************************************

    '***********************************************************
    'Purpose: OM object for main page
    '***********************************************************

    '***********************************************************
    'Purpose: Handles collections
    '***********************************************************
    Dim ColnEntVar() As Microsoft.VisualBasic.Collection

    '***********************************************************
    'Purpose: Handles all codes of combos coming from the screen
    '***********************************************************
    Dim StrScrType As String

    '***********************************************************
    'Purpose: DAL object of the screen
    '***********************************************************

    '***********************************************************
    'Purpose: Discribes if the page is childpage
    '***********************************************************
    Dim IsChildPage As Boolean

    '***********************************************************
    'Purpose: tag to identify the mode of operation
    '***********************************************************
    Dim ActionTag As String

    '***********************************************************
    'Purpose: UI function object
    '***********************************************************


    '***********************************************************
    'Purpose: Flag for setting the existence of child page
    '***********************************************************

    '***********************************************************
    'Purpose: Captions of the pages which are coming from XML,
    '***********************************************************

#End Region


End Class
