Partial Public Class UL_LoanMort_Add
    Inherits System.Web.UI.Page

    '''<summary>
    '''TXTPincode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPincode As TTtext.FRW.TTtext

    '''<summary>
    '''TXTDistrict control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTDistrict As TTtext.FRW.TTtext

    '''<summary>
    '''TXTDocType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTDocType As TTtext.FRW.TTtext

    '''<summary>
    '''TTNDocNum control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTNDocNum As TTtext.FRW.TTtext

    '''<summary>
    '''TXTPurpofLn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPurpofLn As TTtext.FRW.TTtext

    '''<summary>
    '''TXTSanctionBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSanctionBy As TTtext.FRW.TTtext

    '''<summary>
    '''TXTSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSectorCode As TTtext.FRW.TTtext

    '''<summary>
    '''TXTSecId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSecId As TTtext.FRW.TTtext

    '''<summary>
    '''TXTPropId control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPropId As TTtext.FRW.TTtext

    '''<summary>
    '''TXTSecVal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSecVal As TTtext.FRW.TTtext

    '''<summary>
    '''VBTNADDRESS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VBTNADDRESS As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOCyID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOCyID As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VHDNAddressHdn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VHDNAddressHdn As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VLBLMemLName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VLBLMemLName As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTCAppliedAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTCAppliedAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTCLnAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTCLnAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTCSanctionAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTCSanctionAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTCTotEligibleAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTCTotEligibleAmt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDOpeningDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDOpeningDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDRepayStDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDRepayStDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDSanctionDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDSanctionDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDValueDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDValueDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTNTenureDays control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNTenureDays As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTNTenureMonths control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNTenureMonths As Global.System.Web.UI.WebControls.Label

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
    '''VTXTEmpDgnCd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTEmpDgnCd As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTLSONO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTLSONO As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTSanctionBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTSanctionBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTSectorCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTSectorCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTSubReg control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTSubReg As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTPincode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTPincode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTDistrict control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTDistrict As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTXTTaluka control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTTaluka As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDDODeedDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDODeedDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDDOMDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDOMDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDDOMDt1_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDOMDt1_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDDOMDt2_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDOMDt2_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDDOMDt3_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDOMDt3_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDEcumFrmDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDEcumFrmDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDEcumToDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDEcumToDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDFurEcumFrmDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDFurEcumFrmDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDFurEcumToDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDFurEcumToDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDDOCDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDDOCDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDODeedDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDODeedDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDOMDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDOMDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDOMDt1_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDOMDt1_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDOMDt2_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDOMDt2_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDOMDt3_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDOMDt3_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDEcumFrmDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDEcumFrmDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDEcumToDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDEcumToDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDFurEcumFrmDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDFurEcumFrmDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDFurEcumToDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDFurEcumToDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTDDOCDt_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDDOCDt_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTPGCaption control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LCBOMortBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOMortBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOMortBy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOMortBy As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTDocType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTDocType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTSF_Information control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTSF_Information As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTSFSFDDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTSFSFDDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTSFSFDDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTSFSFDDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTSFSFDDT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTSFSFDDT As TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''lttsfplintamt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lttsfplintamt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Vttsfplintamt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Vttsfplintamt As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ttsfplintamt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ttsfplintamt As TTtext.FRW.TTtext

    '''<summary>
    '''LCBOFSARFAESIINITD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOFSARFAESIINITD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOFSARFAESIINITD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOFSARFAESIINITD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CBOFSARFAESIINITD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOFSARFAESIINITD As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''LTTDAOFPOSSIONDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDAOFPOSSIONDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDAOFPOSSIONDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDAOFPOSSIONDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDAOFPOSSIONDT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDAOFPOSSIONDT As TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''LTTDAOFNOTICEISSEDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDAOFNOTICEISSEDT_TEXT As Global.System.Web.UI.WebControls.Label

End Class
