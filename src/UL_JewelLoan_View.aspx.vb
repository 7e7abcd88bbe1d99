Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text
Imports System.Xml

Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Code-behind for the read-only view of one gold-jewellery loan account. It holds only control
    ''' and working-field declarations; the page logic sits in other parts of this Partial class.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' BtnParent and the other HtmlInputButton controls render as plain input elements. Because
    ''' they are declared WithEvents, another part of this class can attach a ServerClick handler
    ''' with a Handles clause. Without such a handler, or client script that submits the form,
    ''' clicking one runs no server code.
    ''' </summary>
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Xml1 and Xml2 write an XML document straight into the page output, transformed by an XSLT if
    ''' one is assigned. What they render is not posted back, so the server reads nothing from them
    ''' on a later request.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' With view state on, Text set on this Label in code comes back on later postbacks. A message
    ''' therefore keeps showing until code clears it. The Text is written into the HTML without
    ''' encoding.
    ''' </summary>
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Client script can change a hidden input's Value just before a submit, and the changed value
    ''' reaches the server here. That makes HDNCommon and the other hidden fields the channel
    ''' between the browser and the server for state the user never sees.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' txtGetIt is an HtmlInputText, so its content is read and set through Value. The WebControls
    ''' TextBox fields further down use Text instead.
    ''' </summary>
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLCmpName As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Server code fills these table cells through InnerText or InnerHtml. InnerText HTML-encodes
    ''' what it is given; InnerHtml writes it unchanged.
    ''' </summary>
    Protected WithEvents tdMenuPath As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedBy As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As Global.System.Web.UI.HtmlControls.HtmlTableCell
    ''' <summary>
    ''' sbProcess is a Label among the status-bar table cells, so it is set through Text rather than
    ''' InnerText or InnerHtml.
    ''' </summary>
    Protected WithEvents sbProcess As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BTNAddress As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDJLDetlGrid As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestParameter As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestRate As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' When a DropDownList has any items, one of them is always selected, so the first item shows
    ''' unless code sets the selection. With no items, SelectedIndex is -1.
    ''' </summary>
    Protected WithEvents CBOIntVariance As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Setting SelectedValue on CBOJLOptionChg or CBOSplRateID to a value that no item holds throws
    ''' an ArgumentOutOfRangeException. The items have to be bound before a stored value is
    ''' selected.
    ''' </summary>
    Protected WithEvents CBOJLOptionChg As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOSplRateID As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' A CheckBox that is not ticked posts no field at all. On postback its Checked property
    ''' becomes False because the field is absent, not because a value was sent.
    ''' </summary>
    Protected WithEvents CHKAcctLevelAdd As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKWhetherRepatriate As Global.System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' A CheckBoxList allows several charges to be ticked at once. SelectedValue returns only the
    ''' first ticked item, so reading every charge means walking Items and checking Selected on
    ''' each.
    ''' </summary>
    Protected WithEvents CKLChargeId As Global.System.Web.UI.WebControls.CheckBoxList
    ''' <summary>
    ''' Declared as a TextBox even though the name reads like a label, so it exposes Text and posts
    ''' its value back like any other TextBox.
    ''' </summary>
    Protected WithEvents DLBLPrdID As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' If ReadOnly is set on these TextBoxes, ASP.NET ignores any posted value for them. Text then
    ''' keeps what view state restored, so a change made by client script to such a box is lost on
    ''' the server.
    ''' </summary>
    Protected WithEvents DTXTAcctID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBCusBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBCusID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBSectorCode As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' GRDJLDetlGrid is typed as WELNONO.Grid, not as a WebControls grid. Any properties or events
    ''' used on it come from that type.
    ''' </summary>
    Protected WithEvents GRDJLDetlGrid As Global.WELNONO.Grid
    ''' <summary>
    ''' An HtmlInputHidden Value is always a String and is sent back with every postback. Weights,
    ''' amounts, rates, item counts and dates kept here (HDNGrWt, HDNNetWt, HDNJLValue, HDNROI,
    ''' HDNValueDt and the rest) must be parsed before any arithmetic or comparison, and an empty
    ''' Value has to be handled as well.
    ''' </summary>
    Protected WithEvents HDNAcctCharge As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VBTNAddress As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VGRDJLDetlGrid As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The Text of these TextBoxes is always a String. Amounts such as VLBLnAmt and VLBSanctionAmt,
    ''' and dates such as VLBOpeningDt and VLBExpiryDt, have to be converted with the culture they
    ''' were formatted in. Otherwise day and month, or decimal and group separators, can swap.
    ''' </summary>
    Protected WithEvents VLBAlterAcctID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAppraiserFee As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBCusBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBCusID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBCyID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBExpiryDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBIntVarRate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBLnAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMemFatHusLName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMemId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMemLName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBOpeningDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBPurpofLn As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSanctionAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSanctionDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSectorCode As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSurType As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTenureMonths As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTotEligibleAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTotGrWt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTotIgnoreWt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTotJLValue As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTotNetWt As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' VTXTAcctID and VTXTBrID are Labels, unlike DTXTAcctID and DTXTBrID, which are TextBoxes.
    ''' Their Text is never posted back and returns only through view state.
    ''' </summary>
    Protected WithEvents VTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Label Text is rendered without HTML encoding. Caption text loaded into LTXTPGCaption or the
    ''' LTXTGN_ labels appears exactly as given, including any markup it contains.
    ''' </summary>
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_CustomerInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_LoanInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_JewelInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_JewelConsolitatedInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AccountInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_InterestInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RemarkInformation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' divDet and divKeyF are HtmlGenericControl, so their tag name comes from the markup. Setting
    ''' Visible to False on the server drops them and all their children from the output entirely,
    ''' whereas a CSS rule only hides them in the browser.
    ''' </summary>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    Private designerPlaceholderDeclaration As System.Object

#Region "Variables Declaration"

    ''' <summary>
    ''' Dim at class level makes these private instance fields. ASP.NET builds a new page object for
    ''' each request, so strlang, StrXmlCaption and StrScrType start as Nothing on every postback. A
    ''' value needed across requests must be kept in view state or in a hidden field such as
    ''' HdnScrType.
    ''' </summary>
    Dim strlang As String
    Dim StrXmlCaption As String
    Dim StrScrType As String


#End Region

End Class
