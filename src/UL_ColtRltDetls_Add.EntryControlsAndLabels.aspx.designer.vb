Option Strict On
Option Explicit On


Partial Public Class UL_ColtRltDetls_Add
    Inherits System.Web.UI.Page

    '''<summary>
    '''LTTNArea control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNArea As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNArticleType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNArticleType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNChassisNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNChassisNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNEngineNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNEngineNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNModelYear control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNModelYear As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNNo_Of_Units control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNNo_Of_Units As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNNoOfPrevOwners control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNNoOfPrevOwners As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNQuantity control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNQuantity As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNQuantity_LON_tFurnMchDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNQuantity_LON_tFurnMchDetl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTArticleDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTArticleDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAssetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAssetType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAuditorName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAuditorName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTColDetail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTColDetail As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTColl_ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTColl_ID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTDoc_In control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDoc_In As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTDocLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDocLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTDocName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDocName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTDocNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDocNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTElecFileName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTElecFileName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTElecFilePath control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTElecFilePath As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTHypothecationDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTHypothecationDetl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTInsurCoName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTInsurCoName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTInsurNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTInsurNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTItemDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTItemDesc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTLocation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTMakerName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTMakerName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTManufactureBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTManufactureBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTModel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTModel As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTModelType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTModelType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTRCBookNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTRCBookNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTRegnNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTRegnNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSecCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSecCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSecOwnerBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSecOwnerBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSecOwnerCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSecOwnerCusID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTVehicleType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTVehicleType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''MULDescr control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULDescr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''MULDocDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULDocDetails As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''MULInsurDesc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULInsurDesc As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''MULLegalOpinion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULLegalOpinion As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTCArticleValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCArticleValue As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCFaceValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCFaceValue As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCIncome control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCIncome As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCInsurAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCInsurAmt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCInsurPremAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCInsurPremAmt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCMargin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCMargin As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCPledgeToBank control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCPledgeToBank As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCPledgeToOthIns control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCPledgeToOthIns As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCSalesTrnOver control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCSalesTrnOver As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCSecWorth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCSecWorth As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCSurrenderValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCSurrenderValue As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCTotValue control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCTotValue As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCValue_per_Unit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCValue_per_Unit As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTCValueOfStock control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCValueOfStock As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTDAssNotedDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDAssNotedDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDCollDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDCollDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDate_Of_Purchase control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDate_Of_Purchase As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDate_Title_Deeds control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDate_Title_Deeds As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDocDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDocDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDocDueDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDocDueDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDueDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDueDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDEncumFrmDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDEncumFrmDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDEncumToDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDEncumToDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDInsurFrm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDInsurFrm As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDInsurTo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDInsurTo As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDManufactureDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDManufactureDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDPurchaseDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDPurchaseDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDPurchaseDate_LON_tConsArtDetl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDPurchaseDate_LON_tConsArtDetl As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDValuationDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDValuationDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDValueDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDValueDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTFTTNArticleType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTTNArticleType As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTAcctID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTAssetType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTAssetType As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTAuditorName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTAuditorName As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton

End Class
