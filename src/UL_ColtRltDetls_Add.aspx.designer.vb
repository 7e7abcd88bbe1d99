Option Strict On
Option Explicit On


Partial Public Class UL_ColtRltDetls_Add
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''DTXTAssetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTAssetType As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTAuditorName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTAuditorName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTPrdID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTSecCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTSecCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DTXTSecOwnerBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTSecOwnerBrID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''GRDCollatDoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDCollatDoc As Global.WELNONOFRW.Grid

    '''<summary>
    '''GRDColtDetGrd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDColtDetGrd As Global.WELNONOFRW.Grid

    '''<summary>
    '''HDNAcctID_FK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAcctID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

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
    '''HDNColl_ID_LON_tCollatAcctLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tCollatAcctLink As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNColl_ID_LON_tCollatAMDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tCollatAMDetl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNColl_ID_LON_tCollatDocuments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tCollatDocuments As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNColl_ID_LON_tCollatProp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tCollatProp As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNColl_ID_LON_tCollatPSDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tCollatPSDetl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNColl_ID_LON_tConsArtDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tConsArtDetl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNColl_ID_LON_tFurnMchDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tFurnMchDetl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNColl_ID_LON_tStkTrdDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tStkTrdDetl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNCollType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNCollType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNHdnColtDocuments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNHdnColtDocuments As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNMarginHdn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNMarginHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNOprBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNOprBrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNPrdID_FK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNPrdID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''HDNSeqNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNSeqNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LCBOIncomePeriod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOIncomePeriod As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBONew_or_Old control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBONew_or_Old As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOSalesPeriod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOSalesPeriod As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOSecOwnedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOSecOwnedBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOStatus As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOUnitSqfeet_Meter control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOUnitSqfeet_Meter As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKCollExt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKCollExt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKIncomeEarned control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKIncomeEarned As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKInsurReq control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKInsurReq As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKRtOfDupKey control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKRtOfDupKey As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKRtOfRCBook control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKRtOfRCBook As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKTradable control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKTradable As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKUndividedShare control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKUndividedShare As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LMULDescr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULDescr As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LMULDocDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULDocDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LMULInsurDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULInsurDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LMULLegalOpinion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULLegalOpinion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCArticleValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCArticleValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCFaceValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCFaceValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCIncome control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCIncome As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCInsurAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCInsurAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCInsurPremAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCInsurPremAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCMargin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCMargin As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCPledgeToBank control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCPledgeToBank As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCPledgeToOthIns control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCPledgeToOthIns As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCSalesTrnOver control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCSalesTrnOver As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCSecWorth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCSecWorth As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCSurrenderValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCSurrenderValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCTotValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCTotValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCValue_per_Unit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCValue_per_Unit As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTCValueOfStock control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTCValueOfStock As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDAssNotedDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDAssNotedDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDCollDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDCollDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDate_Of_Purchase_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDate_Of_Purchase_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDate_Title_Deeds_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDate_Title_Deeds_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDocDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDocDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDocDueDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDocDueDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDueDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDueDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDEncumFrmDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDEncumFrmDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDEncumToDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDEncumToDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDInsurFrm_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDInsurFrm_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDInsurTo_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDInsurTo_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDManufactureDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDManufactureDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDPurchaseDate_LON_tConsArtDetl_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDPurchaseDate_LON_tConsArtDetl_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDPurchaseDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDPurchaseDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDValuationDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDValuationDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDValueDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDValueDate_TEXT As Global.System.Web.UI.WebControls.Label

End Class
