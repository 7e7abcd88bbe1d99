Partial Public Class UL_AcctSchDetl_Add
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''HDNRepayTemp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNRepayTemp As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNRevDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNRevDays As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNRevMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNRevMonths As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNROI control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNROI As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNSplRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNSplRate As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LBLEFI control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLEFI As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLEmidt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLEmidt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLExpiryDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLExpiryDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLFirstmonInstAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLFirstmonInstAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLLnAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLLnAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLOpeningDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLOpeningDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLPrinRepayamt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLPrinRepayamt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLRestMonInstAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLRestMonInstAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLRevExpDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLRevExpDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLTenureDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLTenureDays As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLTenureMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLTenureMonths As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLTmpRevDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLTmpRevDays As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLTotOS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLTotOS As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBTNRateofInterest control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNRateofInterest As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBTNRepayCalc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNRepayCalc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBTNRepSch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNRepSch As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOPurPose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOPurPose As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOTenureOptn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOTenureOptn As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKEmiRevision control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKEmiRevision As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLAcctName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLAcctName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLEFI control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLEFI As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLEmidt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLEmidt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLExpiryDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLExpiryDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLFirstmonInstAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLFirstmonInstAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLLnAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLLnAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLOpeningDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLOpeningDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLPrinRepayamt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLPrinRepayamt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLRestMonInstAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLRestMonInstAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLRevExpDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLRevExpDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLTenureDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLTenureDays As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLTenureMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLTenureMonths As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLTmpRevDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLTmpRevDays As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLTotOS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLTotOS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LMULRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULRemarks As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDRevDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDRevDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNExtendAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNExtendAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNExtendedDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNExtendedDays As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNExtendedMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNExtendedMonths As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTRevID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTRevID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''MULRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULRemarks As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTDRevDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDRevDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTFTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTAcctID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTPrdID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTRevID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTRevID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTNExtendAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNExtendAmt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTNExtendedDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNExtendedDays As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTNExtendedMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNExtendedMonths As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPrdID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTRevID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTRevID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VLBLExpiryDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLExpiryDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBLRevExpDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLRevExpDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBLTenureDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLTenureDays As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBLTenureMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLTenureMonths As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDRevDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDRevDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTNExtendedDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNExtendedDays As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTNExtendedMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNExtendedMonths As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTAcctID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTRevID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTRevID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_RepaymentInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_RepaymentInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_RemarkInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_RemarkInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnHidden control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''divDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divKeyF control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''VCBOPurPose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOPurPose As Global.System.Web.UI.WebControls.Label
End Class
