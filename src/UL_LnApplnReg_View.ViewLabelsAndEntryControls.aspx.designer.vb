Partial Public Class UL_LnApplnReg_View
    Inherits System.Web.UI.Page

    '''<summary>
    '''LVLBDateoffirstDisb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBDateoffirstDisb As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBEVC_Sent_HO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBEVC_Sent_HO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBInitial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBInitial As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBInspectionDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBInspectionDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBLoanAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBLoanAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBLoanNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBLoanNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBLSONO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBLSONO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBLSONODate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBLSONODate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBMemberNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBMemberNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBMemLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBMemNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBMemNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBPrdName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBPrdName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBPurpose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBPurpose As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBReceiptDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBReceiptDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBRecNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBRecNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSancAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSancAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSancDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSancDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBSanctionBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBSanctionBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBServAmout control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBServAmout As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBServCharge control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBServCharge As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBServDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBServDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LVLBTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LVLBTitle As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTFTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTLANo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTLANo As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTPrdID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTJointID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTJointID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTLANo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTLANo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPrdID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTType As Global.TTtext.FRW.TTtext

    '''<summary>
    '''VADDADDRESS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VADDADDRESS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VADDNomAdd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VADDNomAdd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VGRDGRID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VGRDGRID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBAmtApplied control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBAmtApplied As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBAmtRecommended control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBAmtRecommended As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBAppFName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBAppFName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBAppLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBAppLName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBApplnStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBApplnStatus As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBBCS_Sent_HO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBBCS_Sent_HO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBCusID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBDateoffinalDisb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDateoffinalDisb As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBDateoffirstDisb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBDateoffirstDisb As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBEVC_Sent_HO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBEVC_Sent_HO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBInitial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInitial As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBInspectionDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBInspectionDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBLoanAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLoanAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBLoanNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLoanNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBLSONO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLSONO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBLSONODate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLSONODate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBMemberNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBMemberNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBMemLName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBMemNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBMemNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBPrdName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBPrdName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBPurpose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBPurpose As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBReceiptDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBReceiptDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBRecNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBRecNo As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBSancAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSancAmt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBSancDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSancDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBSanctionBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBSanctionBy As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBServAmout control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBServAmout As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBServCharge control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBServCharge As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBServDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBServDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VLBTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBTitle As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''VTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTJointID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTJointID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTLANo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTLANo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBAppLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBAppLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBCusID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBLoanAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBLoanAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBMemberNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBMemberNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBMemLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBMemNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBMemNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBPrdName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBPrdName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBReceiptDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBReceiptDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBSancAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBSancAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VVLBSancDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VVLBSancDate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPGCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
End Class
