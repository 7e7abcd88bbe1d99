' Declares the server-side fields through which the page's controls are reached: buttons, hidden
' inputs, labels, text boxes, check boxes, table cells, two divisions and one grid. The class
' holds no methods and no state beyond these references. Because it is Partial, these fields merge
' with every other declaration of the class into one type. ASP.NET assigns each protected field
' the control whose ID matches its name when the page's control tree is built, before Load runs.
Imports System.Data.SqlClient

Imports WELNONO.DAL_WELNONO.clsWELNONO
Imports WELNONO.OM_Loans
Imports WELNONOFRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.SAM
Imports WELNONOFRW.FRW.TTDeveloper.StrManip

Imports TTtext.FRW


Partial Class UL_LoanOnCashCertificate_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Every field is declared WithEvents so that a method of this class can attach to the
    ''' control's events with a Handles clause. Renaming a field without renaming the matching
    ''' control ID in the markup breaks that link.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Xml1 and Xml2 are the only Xml web controls here, and they are declared next to the hidden
    ''' input Hdnxml.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputHidden values are posted back with the form, so these fields let values pass
    ''' between browser script and server code across postbacks without being shown to the user.
    ''' </summary>
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' HtmlTableCell exposes InnerText and InnerHtml, so server code can write text straight into
    ''' these cells, while LBLCmpName is a Label and uses Text instead.
    ''' </summary>
    Protected WithEvents LBLCmpName As System.Web.UI.WebControls.Label
    Protected WithEvents tdMenuPath As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As System.Web.UI.HtmlControls.HtmlTableCell
    ''' <summary>
    ''' The sb-prefixed cells form one group with the Label sbProcess, and they are set through the
    ''' same properties as the cells above.
    ''' </summary>
    Protected WithEvents sbModifiedBy As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As System.Web.UI.WebControls.Label
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnAddToGRDLODGrid As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These are the only two CheckBox web controls on the page, so their Checked state is read on
    ''' postback rather than through a hidden input.
    ''' </summary>
    Protected WithEvents CHKAcctLevelAdd As System.Web.UI.WebControls.CheckBox
    Protected WithEvents CHKWhetherRepatriate As System.Web.UI.WebControls.CheckBox
    ''' <summary>
    ''' The D-prefixed text boxes share stems with fields below, for example DVLBSectorCode beside
    ''' VLBSectorCode and DTXTAcctID beside VTXTAcctID. Keep such pairs in step when renaming.
    ''' </summary>
    Protected WithEvents DLBLPrdID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAcctID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBCusBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DVLBSectorCode As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' GRDLODGrid is the only field whose type, Grid, is not taken from System.Web. The name
    ''' resolves through the Imports above, so changing those Imports can change which Grid type is
    ''' bound.
    ''' </summary>
    Protected WithEvents GRDLODGrid As Grid
    Protected WithEvents VHDNPrdID_SAM_tLienRefDet As System.Web.UI.WebControls.Label
    Protected WithEvents VLBAlterAcctID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBCusBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBCusID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBCyID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBDefaulterList As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBDOB As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBExpiryDt As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBIntVarRate As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBLnAmt As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMemFatHusLName As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMemId As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBMemLName As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBOpeningDt As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBPurpofLn As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSanctionAmt As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSanctionDt As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSectorCode As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBSurType As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Each VVLB label below shares its stem with a VLB text box declared above, such as VVLBLnAmt
    ''' with VLBLnAmt. Labels render as text and post nothing back, unlike the text boxes.
    ''' </summary>
    Protected WithEvents VTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBCusBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBCusID As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBCyID As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBExpiryDt As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBLnAmt As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBMemLName As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBOpeningDt As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBSanctionAmt As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBSectorCode As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The LTXT labels hold the page caption and the six section headings.
    ''' </summary>
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_CustomerInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_DepositInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_LoanInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_AccountInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_InterestInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_RemarkInformation As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' HtmlGenericControl gives server code the Style, Attributes and Visible members of each div.
    ''' Setting Visible to False stops the whole block from rendering.
    ''' </summary>
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' This field is Private and lacks WithEvents, so unlike the fields above it cannot be the
    ''' target of a control ID or route events.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object


End Class
