Option Strict On
Option Explicit On


Partial Public Class UL_LnSuitfiles_Add
    Inherits Global.System.Web.UI.Page

    '''<summary>
    '''LTTDSanctionDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDSanctionDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDValueDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDValueDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNBalanceDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNBalanceDays As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNIntVarRate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNIntVarRate As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNMoratoriumMonth control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNMoratoriumMonth As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNTenureDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNTenureDays As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNTenureMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNTenureMonths As Global.System.Web.UI.WebControls.Label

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
    '''LTXTAppRegNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTAppRegNo As Global.System.Web.UI.WebControls.Label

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
    '''LTXTEmpDgnCd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTEmpDgnCd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTLSONO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTLSONO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSubReg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSubReg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTDistrict control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDistrict As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTTaluka control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTTaluka As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPincode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPincode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPurpofLn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPurpofLn As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSanctionBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSanctionBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSectorCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''MULRemarks control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MULRemarks As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTCAppliedAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCAppliedAmt As Global.TTtext.FRW.TTtext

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
    '''TTCTotEligibleAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTCTotEligibleAmt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTDOpeningDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDOpeningDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDRepayStDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDRepayStDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDSanctionDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDSanctionDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDValueDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDValueDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDODeedDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDODeedDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDOMDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDOMDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDEcumFrmDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDEcumFrmDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDEcumToDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDEcumToDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDFurEcumFrmDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDFurEcumFrmDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDFurEcumToDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDFurEcumToDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDOCDt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDOCDt As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDPrelimin control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDPrelimin As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDdateofsuit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDdateofsuit As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDFinal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDFinal As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTFDP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTFDP As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TXTNature control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTNature As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TxtForced control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtForced As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTDEXEC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDEXEC As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDN1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDN1 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDN2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDN2 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDN3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDN3 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDN4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDN4 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDSYM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDSYM As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDCJM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDCJM As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDPUBLIC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDPUBLIC As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTVAl control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTVAl As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDSN1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDSN1 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDA1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDA1 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDRP1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDRP1 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTNO1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNO1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTName1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTName1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTBID1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTBID1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTDCert1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDCert1 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDSN2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDSN2 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDA2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDA2 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDRP2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDRP2 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTNO2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNO2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTName2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTName2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTBID2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTBID2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTDCert2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDCert2 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDPUBLIC2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDPUBLIC2 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDSN3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDSN3 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDA3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDA3 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDRP3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDRP3 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTNO3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNO3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTName3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTName3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTBID3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTBID3 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TTDCert3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDCert3 As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDPUBLIC3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDPUBLIC3 As Global.TTDateWeb.TTControl.TTDateWeb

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
End Class
