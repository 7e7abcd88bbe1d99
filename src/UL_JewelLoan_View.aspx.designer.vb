Partial Public Class UL_JewelLoan_View
    Inherits System.Web.UI.Page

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
    '''HDNBrID_FK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNBrID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNColl_ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNCusID_FK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNCusID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNDefaulterList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNDefaulterList As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNEligibleAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNEligibleAmt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNGrWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNGrWt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNIgnoreWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNIgnoreWt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNJewelType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNJewelType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNJLValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNJLValue As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNNetWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNNetWt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNNoOfItems control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNNoOfItems As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNPartiOfJewels control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNPartiOfJewels As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNPrdID_FK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNPrdID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNPRESAN_PK_ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNPRESAN_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNSeqNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNSeqNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNTag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNTenureDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTenureDays As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNTotNoOfJLItems control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTotNoOfJLItems As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNValueDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNValueDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LBLPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLPrdID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LBTNAddress control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNAddress As Global.System.Web.UI.WebControls.Label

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
    '''LCBOIntVariance control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOIntVariance As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOJLOptionChg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOJLOptionChg As Global.System.Web.UI.WebControls.Label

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
    '''LLBLPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LMULRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULRemarks As Global.System.Web.UI.WebControls.Label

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
    '''LVLBAlterAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBAlterAcctID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBAppraiserFee control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBAppraiserFee As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBCusBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBCusBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBCusID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBCyID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBCyID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBExpiryDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBExpiryDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBIntVarRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBIntVarRate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBLnAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBLnAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBMemFatHusLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBMemFatHusLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBMemId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBMemId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBMemLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBOpeningDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBOpeningDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBPurpofLn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBPurpofLn As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSanctionAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSanctionAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSanctionDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSanctionDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSectorCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSurType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSurType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBTenureMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBTenureMonths As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBTotEligibleAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBTotEligibleAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBTotGrWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBTotGrWt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBTotIgnoreWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBTotIgnoreWt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBTotJLValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBTotJLValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBTotNetWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBTotNetWt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''MULRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULRemarks As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTFTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTAcctID As Global.System.Web.UI.HtmlControls.HtmlInputButton
End Class
