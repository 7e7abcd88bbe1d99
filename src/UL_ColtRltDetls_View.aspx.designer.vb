Option Strict On
Option Explicit On


Partial Public Class UL_ColtRltDetls_View
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''VLBPledgeToBank control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBPledgeToBank As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LCHKTradable control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKTradable As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSalesTrnOver control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSalesTrnOver As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBValueDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBValueDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''HDNColl_ID_LON_tStkTrdDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tStkTrdDetl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''VLBInsurPremAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInsurPremAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBPurchaseDate_LON_tConsArtDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBPurchaseDate_LON_tConsArtDetl As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBInsurNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInsurNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBQuantity_LON_tFurnMchDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBQuantity_LON_tFurnMchDetl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBHypothecationDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBHypothecationDetl As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DVLBArticleType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DVLBArticleType As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBModelType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBModelType As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VGRDColtDetGrd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VGRDColtDetGrd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBEncumToDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBEncumToDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBDoc_In control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDoc_In As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBModelType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBModelType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LMULDocDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULDocDetails As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBArticleType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBArticleType As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBFaceValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBFaceValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBDocDueDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDocDueDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBInsurAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBInsurAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBValuationDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBValuationDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBDocLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBDocLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBInsurFrm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInsurFrm As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBSecOwnerBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSecOwnerBrID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBNew_or_Old control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBNew_or_Old As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBModel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBModel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBInsurTo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInsurTo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBEngineNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBEngineNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''HDNColl_ID_LON_tCollatPSDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tCollatPSDetl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''VLBColl_ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBColl_ID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''GRDColtDetGrd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDColtDetGrd As Global.WELNONO.Grid

    '''<summary>
    '''VTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTAcctID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSecOwnerCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSecOwnerCusID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBManufactureBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBManufactureBy As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBArticleDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBArticleDesc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBChassisNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBChassisNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBDocLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDocLocation As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBRCBookNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBRCBookNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VVLBPurchaseDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBPurchaseDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBIncomePeriod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBIncomePeriod As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSecOwnerBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSecOwnerBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBColl_ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBColl_ID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBIncomePeriod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBIncomePeriod As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HDNOprBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNOprBrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LVLBElecFilePath control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBElecFilePath As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBArticleType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBArticleType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''GRDCollatDoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents GRDCollatDoc As Global.WELNONO.Grid

    '''<summary>
    '''VLBManufactureDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBManufactureDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBDate_Of_Purchase control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDate_Of_Purchase As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBPurchaseDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBPurchaseDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBMakerName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBMakerName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKRtOfDupKey control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKRtOfDupKey As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBAssetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBAssetType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DTXTAcctID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBValueDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBValueDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBDocName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDocName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CHKInsurReq control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CHKInsurReq As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''HDNAcctID_FK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNAcctID_FK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''VLBValue_per_Unit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBValue_per_Unit As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HDNColl_ID_LON_tCollatDocuments control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tCollatDocuments As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LVLBInsurCoName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBInsurCoName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBSurrenderValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSurrenderValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBSurrenderValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSurrenderValue As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBType As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBSecWorth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBSecWorth As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBEngineNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBEngineNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBInsurDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInsurDesc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBEncumFrmDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBEncumFrmDt As Global.System.Web.UI.WebControls.Label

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
    '''VLBDocNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDocNo As Global.System.Web.UI.WebControls.TextBox
End Class
