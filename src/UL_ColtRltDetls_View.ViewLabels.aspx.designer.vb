Option Strict On
Option Explicit On


Partial Public Class UL_ColtRltDetls_View
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''MULDescr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULDescr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBSecCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSecCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBManufactureDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBManufactureDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBModelYear control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBModelYear As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBArea control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBArea As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBSalesPeriod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSalesPeriod As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBDueDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBDueDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBNew_or_Old control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBNew_or_Old As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBDate_Title_Deeds control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDate_Title_Deeds As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBSalesPeriod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSalesPeriod As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBDocDueDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBDocDueDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBInsurCoName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInsurCoName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBEncumToDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBEncumToDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBInsurNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBInsurNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBNoOfPrevOwners control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBNoOfPrevOwners As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBSecWorth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSecWorth As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnAddToGRDCollatDoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnAddToGRDCollatDoc As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''LVLBDocName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBDocName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''HDNColl_ID_LON_tCollatProp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tCollatProp As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LVLBPledgeToOthIns control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBPledgeToOthIns As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBArea control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBArea As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LCHKCollExt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKCollExt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBNo_Of_Units control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBNo_Of_Units As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBIncome control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBIncome As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBSecCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSecCode As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBSecOwnedBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSecOwnedBy As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VVLBDueDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBDueDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VLBItemDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBItemDesc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBMargin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBMargin As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBDueDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDueDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBRCBookNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBRCBookNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBQuantity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBQuantity As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LCHKRtOfRCBook control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKRtOfRCBook As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBUnitSqfeet_Meter control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBUnitSqfeet_Meter As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''HDNColl_ID_LON_tCollatAcctLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tCollatAcctLink As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''LVLBStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBStatus As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBInsurFrm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBInsurFrm As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBPledgeToBank control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBPledgeToBank As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBPurchaseDate_LON_tConsArtDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBPurchaseDate_LON_tConsArtDetl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VLBLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLocation As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBItemDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBItemDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCHKIncomeEarned control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKIncomeEarned As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBNo_Of_Units control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBNo_Of_Units As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBDocDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBDocDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBDate_Of_Purchase control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBDate_Of_Purchase As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBVehicleType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBVehicleType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBSecOwnerCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSecOwnerCusID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''HDNColl_ID_LON_tConsArtDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents HDNColl_ID_LON_tConsArtDetl As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''VLBMargin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBMargin As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''CHKIncomeEarned control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CHKIncomeEarned As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''VLBTotValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBTotValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VVLBDocDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBDocDt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CHKTradable control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CHKTradable As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''VLBCollDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBCollDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTFTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTAcctID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''CHKCollExt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CHKCollExt As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''CHKRtOfRCBook control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CHKRtOfRCBook As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''LVLBElecFileName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBElecFileName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBValueOfStock control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBValueOfStock As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBPledgeToOthIns control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBPledgeToOthIns As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBManufactureBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBManufactureBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBDocDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDocDt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LVLBQuantity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBQuantity As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBCollDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBCollDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBModel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBModel As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LCHKInsurReq control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCHKInsurReq As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBDate_Title_Deeds control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBDate_Title_Deeds As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBFaceValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBFaceValue As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPrdID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VLBMakerName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBMakerName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VGRDCollatDoc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VGRDCollatDoc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBNoOfPrevOwners control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBNoOfPrevOwners As Global.System.Web.UI.WebControls.Label

End Class
