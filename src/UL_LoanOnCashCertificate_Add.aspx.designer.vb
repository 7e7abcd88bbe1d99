Partial Public Class UL_LoanOnCashCertificate_Add
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''DTXTPrdID_SAM_tLienRefDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTPrdID_SAM_tLienRefDet As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTSectorCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''GRDLODGrid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDLODGrid As Global.WELNONO.Grid

    '''<summary>
    '''HDNAcctCharge control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAcctCharge As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNAcctPBChk control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAcctPBChk As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNAccType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAccType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNAddressHdn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAddressHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNAddressRdOnly control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAddressRdOnly As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNAppliedAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAppliedAmt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNBr_FKID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNBr_FKID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNBrID_FK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNBrID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNBusnsDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNBusnsDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNCusID_FK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNCusID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNInitial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNInitial As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNIntParam control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNIntParam As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNIntVarTemp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNIntVarTemp As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNIntVarTmp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNIntVarTmp As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNMemFatHusFName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMemFatHusFName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNMemFatHusMName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMemFatHusMName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNMemFName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMemFName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNMemMName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMemMName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNMnuID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMnuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNOprBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNOprBrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNPrd_FKID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNPrd_FKID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNPrdID_FK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNPrdID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNProcessingDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNProcessingDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNROI control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNROI As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNScrMVal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNScrMVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTitle As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNTmpGrid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTmpGrid As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNValueDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNValueDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LBLApplntLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLApplntLName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLCusBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLCusBrID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLCusID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLDefaulterList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLDefaulterList As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLDepAccruInt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLDepAccruInt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLDepAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLDepAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLDepDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLDepDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLDepInterestRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLDepInterestRate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLDOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLDOB As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLEligibleAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLEligibleAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLExpiryDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLExpiryDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLMatDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLMatDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLMemFatHusLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLMemFatHusLName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLMemId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLMemId As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLMemLName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLPrdID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLSurType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLSurType As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLTotEligibleAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLTotEligibleAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBTNADDRESS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNADDRESS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBTNInterestParameter control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNInterestParameter As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBTNInterestRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNInterestRate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOCyID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOCyID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOIntVariance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOIntVariance As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOSplRateID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOSplRateID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKAcctLevelAdd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKAcctLevelAdd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKWhetherRepatriate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKWhetherRepatriate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCKLChargeId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCKLChargeId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLApplntLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLApplntLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLCusBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLCusBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLCusID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLDefaulterList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLDefaulterList As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLDepAccruInt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLDepAccruInt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLDepAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLDepAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLDepDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLDepDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLDepInterestRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLDepInterestRate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLDOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLDOB As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLEligibleAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLEligibleAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLExpiryDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLExpiryDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLMatDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLMatDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLMemFatHusLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLMemFatHusLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLMemId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLMemId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLMemLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLSurType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLSurType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLTotEligibleAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLTotEligibleAmt As Global.System.Web.UI.WebControls.Label

End Class
