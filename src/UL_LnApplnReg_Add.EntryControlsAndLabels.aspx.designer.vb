Partial Public Class UL_LnApplnReg_Add
    Inherits System.Web.UI.Page

    '''<summary>
    '''LCBOType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDBCS_Sent_HO_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDBCS_Sent_HO_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDateoffinalDisb_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDateoffinalDisb_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDateoffirstDisb_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDateoffirstDisb_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDEVC_Sent_HO_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDEVC_Sent_HO_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDInspectionDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDInspectionDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDLSONODate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDLSONODate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDReceiptDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDReceiptDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDSancDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDSancDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDServDate_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDServDate_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNAmtApplied control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNAmtApplied As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNAmtRecommended control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNAmtRecommended As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNLoanAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNLoanAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNLSONO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNLSONO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNRecNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNRecNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNSancAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNSancAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNServAmout control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNServAmout As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAppFName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAppFName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTAppLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAppLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTCusID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTInitial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTInitial As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTJointID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTJointID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTLANo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTLANo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTLoanNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTLoanNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTMemberNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTMemberNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTMemLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTMemNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTMemNo As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPrdID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPrdName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPrdName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPurpose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPurpose As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSanctionBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSanctionBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDBCS_Sent_HO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDBCS_Sent_HO As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDateoffinalDisb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDateoffinalDisb As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDateoffirstDisb control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDateoffirstDisb As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDEVC_Sent_HO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDEVC_Sent_HO As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDInspectionDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDInspectionDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDLSONODate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDLSONODate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDReceiptDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDReceiptDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDSancDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDSancDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDServDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDServDate As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTFTXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTCusID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTJointID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTJointID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTLANo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTLANo As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTLoanNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTLoanNo As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTPrdID As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTFTXTSanctionBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFTXTSanctionBy As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''TTNAmtApplied control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNAmtApplied As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTNAmtRecommended control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNAmtRecommended As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTNLoanAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNLoanAmt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTNLSONO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNLSONO As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTNRecNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNRecNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTNSancAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNSancAmt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTNServAmout control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNServAmout As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTAppFName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAppFName As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTAppLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTAppLName As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTBrID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTCusID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTCusID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTInitial control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTInitial As Global.TTtext.FRW.TTtext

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
    '''TXTLoanNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTLoanNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTMemberNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTMemberNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTMemLName As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTMemNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTMemNo As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTPrdID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPrdID As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTPrdName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPrdName As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTPurpose control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPurpose As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTSanctionBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSanctionBy As Global.TTtext.FRW.TTtext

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
    '''VCBOType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VGRDGRID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VGRDGRID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDBCS_Sent_HO_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDBCS_Sent_HO_TEXT As Global.System.Web.UI.WebControls.Label

End Class
