Option Strict On
Option Explicit On

Partial Public Class UL_JewelLoan_Add
    Inherits System.Web.UI.Page
    
    '''<summary>
    '''LMULPartiOfJewels control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULPartiOfJewels As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LMULRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LMULRemarks As Global.System.Web.UI.WebControls.Label
    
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
    '''LTTDOpeningDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDOpeningDt_TEXT As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTTDSanctionDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDSanctionDt_TEXT As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTTNGrWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNGrWt As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTTNIgnoreWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNIgnoreWt As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTTNIntVarRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNIntVarRate As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTTNNoOfItems control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNNoOfItems As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTTNTenureMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNTenureMonths As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTTNTotGrWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNTotGrWt As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTTNTotIgnoreWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNTotIgnoreWt As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTAlterAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAlterAcctID As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTCusBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCusBrID As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCusID As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTNewAccountID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTNewAccountID As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTPurpofLn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPurpofLn As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSectorCode As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''MULPartiOfJewels control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULPartiOfJewels As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''MULRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULRemarks As Global.System.Web.UI.WebControls.TextBox
    
    '''<summary>
    '''TTCLnAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCLnAmt As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TTCSanctionAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCSanctionAmt As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TTDOpeningDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDOpeningDt As Global.TTDateWeb.TTControl.TTDateWeb
    
    '''<summary>
    '''TTDSanctionDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDSanctionDt As Global.TTDateWeb.TTControl.TTDateWeb
    
    '''<summary>
    '''TTFLBLDefaulterList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFLBLDefaulterList As Global.System.Web.UI.HtmlControls.HtmlInputButton
    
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
    '''TTFTXTCusBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTCusBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    
    '''<summary>
    '''TTFTXTCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTCusID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    
    '''<summary>
    '''TTFTXTNewAccountID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTNewAccountID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    
    '''<summary>
    '''TTFTXTSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTSectorCode As Global.System.Web.UI.HtmlControls.HtmlInputButton
    
    '''<summary>
    '''TTNGrWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNGrWt As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TTNIgnoreWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNIgnoreWt As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TTNIntVarRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNIntVarRate As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TTNNoOfItems control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNNoOfItems As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TTNTenureMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNTenureMonths As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TTNTotGrWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNTotGrWt As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TTNTotIgnoreWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNTotIgnoreWt As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TXTAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TXTAlterAcctID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAlterAcctID As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TXTCusBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTCusBrID As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TXTCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTCusID As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TXTNewAccountID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTNewAccountID As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TXTPurpofLn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPurpofLn As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''TXTSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSectorCode As Global.TTtext.FRW.TTtext
    
    '''<summary>
    '''VBTNAddress control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VBTNAddress As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VCBOCyID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOCyID As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VCBOJewelType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOJewelType As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VCBOJLOptionChg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOJLOptionChg As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VGRDJLDetlGrid control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VGRDJLDetlGrid As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VHDNAddressHdn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VHDNAddressHdn As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VHDNTenureDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VHDNTenureDays As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VHDNTenureYears control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VHDNTenureYears As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VLBLMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLMemLName As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTTCSanctionAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTCSanctionAmt As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTTDOpeningDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDOpeningDt_TEXT As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTTDSanctionDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDSanctionDt_TEXT As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTTNGrWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNGrWt As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTTNIgnoreWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNIgnoreWt As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTTNNoOfItems control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNNoOfItems As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTTNTenureMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNTenureMonths As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTTNTotGrWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNTotGrWt As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTTNTotIgnoreWt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNTotIgnoreWt As Global.System.Web.UI.WebControls.Label
    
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
    '''VTXTCusBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTCusBrID As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTXTCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTCusID As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''VTXTSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTSectorCode As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTPGCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTGN_CustomerInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_CustomerInformation As Global.System.Web.UI.WebControls.Label
    
    '''<summary>
    '''LTXTGN_JewelInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_JewelInformation As Global.System.Web.UI.WebControls.Label
    
End Class
