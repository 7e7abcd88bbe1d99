Partial Public Class UL_JewelLoan_Add
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''Control DTXTCusBrID.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTCusBrID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control DTXTCusID.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTCusID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control DTXTSectorCode.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTSectorCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control GRDJLDetlGrid.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDJLDetlGrid As Grid

    '''<summary>
    '''Control HDNAcctCharge.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAcctCharge As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNAddressHdn.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAddressHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNAddressRdOnly.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAddressRdOnly As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNAppliedAmt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAppliedAmt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNBrID_FK.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNBrID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNBusnsDate.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNBusnsDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNColl_ID.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNCusID_FK.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNCusID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNIgnorePer.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNIgnorePer As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNInitial.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNInitial As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNIntParam.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNIntParam As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNIntVarTemp.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNIntVarTemp As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNIntVarTmp.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNIntVarTmp As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNJLMrktRate.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNJLMrktRate As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNMemFatHusFName.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMemFatHusFName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNMemFatHusMName.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMemFatHusMName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNMemFName.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMemFName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNMemMName.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMemMName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNMnuID.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMnuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNOprBrID.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNOprBrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNParam.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNParam As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNParamValue.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNParamValue As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNPrdID_FK.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNPrdID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNProcessingDt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNProcessingDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNROI.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNROI As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNScrMVal.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNScrMVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNSeqNo.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNSeqNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNTag.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNTenureDays.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTenureDays As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNTenureYears.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTenureYears As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNTitle.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTitle As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNTotNoOfJLItems.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNTotNoOfJLItems As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control HDNValueDt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNValueDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''Control LBLAppraiserFee.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLAppraiserFee As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLDefaulterList.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLDefaulterList As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLEligibleAmt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLEligibleAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLExpiryDt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLExpiryDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLJLValue.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLJLValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLMemFatHusLName.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLMemFatHusLName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLMemId.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLMemId As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLMemLName.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLMemLName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLNetWt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLNetWt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLPrdID.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLPrdID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLSurType.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLSurType As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLTotEligibleAmt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLTotEligibleAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLTotJLValue.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLTotJLValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBLTotNetWt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBLTotNetWt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Control LBTNAddress.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNAddress As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LBTNInterestParameter.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNInterestParameter As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LBTNInterestRate.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LBTNInterestRate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCBOCyID.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOCyID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCBOIntVariance.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOIntVariance As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCBOJewelType.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOJewelType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCBOJLOptionChg.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOJLOptionChg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCBOSplRateID.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOSplRateID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCHKAcctLevelAdd.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKAcctLevelAdd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCHKWhetherRepatriate.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKWhetherRepatriate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LCKLChargeId.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCKLChargeId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLAppraiserFee.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLAppraiserFee As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLDefaulterList.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLDefaulterList As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLEligibleAmt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLEligibleAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLExpiryDt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLExpiryDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLJLValue.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLJLValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLMemFatHusLName.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLMemFatHusLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLMemId.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLMemId As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLMemLName.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLMemLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLNetWt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLNetWt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLPrdID.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLSurType.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLSurType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLTotEligibleAmt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLTotEligibleAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLTotJLValue.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLTotJLValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Control LLBLTotNetWt.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LLBLTotNetWt As Global.System.Web.UI.WebControls.Label

End Class
