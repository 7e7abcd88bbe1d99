Option Strict On
Option Explicit On


Partial Public Class UL_LnSuitfiles_Add
    Inherits System.Web.UI.Page

    '''<summary>
    '''DTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTCusBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTCusBrID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTCusID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTEmpDgnCd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTEmpDgnCd As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTSanctionBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTSanctionBy As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTSectorCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HDNAcctCharge control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAcctCharge As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNEFI control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNEFI As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNGroupID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNGroupID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNHdnRepaySch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNHdnRepaySch As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNParam control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNParam As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNParamValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNParamValue As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNRepayTemp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNRepayTemp As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNTag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNTenureYears control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTenureYears As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTitle As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LBLDefaulterList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLDefaulterList As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLDOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLDOB As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLExpiryDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLExpiryDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLFirstMonInst control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLFirstMonInst As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLInstallmentAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLInstallmentAmount As Global.System.Web.UI.WebControls.TextBox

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
    '''TXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPrdID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLRestMonthInst control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLRestMonthInst As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBLSurType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLSurType As Global.System.Web.UI.WebControls.TextBox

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
    '''LBTNRepaymentCalc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNRepaymentCalc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LBTNRepaymentSch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNRepaymentSch As Global.System.Web.UI.WebControls.Label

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
    '''LCBOSanctnAuth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOSanctnAuth As Global.System.Web.UI.WebControls.Label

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
    '''LLBLDefaulterList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLDefaulterList As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLDOB control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLDOB As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLExpiryDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLExpiryDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLFirstMonInst control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLFirstMonInst As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLInstallmentAmount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLInstallmentAmount As Global.System.Web.UI.WebControls.Label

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
    '''LTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLRestMonthInst control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLRestMonthInst As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LLBLSurType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLSurType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LMULRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULRemarks As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCAppliedAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCAppliedAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCLnAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCLnAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCSanctionAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCSanctionAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCTotEligibleAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCTotEligibleAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDOpeningDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDOpeningDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDRepayStDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDRepayStDt_TEXT As Global.System.Web.UI.WebControls.Label

End Class
