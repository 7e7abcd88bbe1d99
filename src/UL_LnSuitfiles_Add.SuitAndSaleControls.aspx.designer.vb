Option Strict On
Option Explicit On


Partial Public Class UL_LnSuitfiles_Add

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
    Protected WithEvents TTSFSFDDT As Global.TTDateWeb.TTControl.TTDateWeb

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
    Protected WithEvents ttsfplintamt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTPlaintAmt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTPlaintAmt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTNtrSuit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTNtrSuit As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTSuitno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTSuitno As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTpnladvcate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTpnladvcate As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTApealno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTApealno As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTNmEnfragncy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTNmEnfragncy As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTLitigtion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTLitigtion As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTcaseno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTcaseno As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTNamecourt control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTNamecourt As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTOutcmcase control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTOutcmcase As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTvalrname control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTvalrname As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TTDjdgmntord control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDjdgmntord As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDtpostkn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDtpostkn As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDDtPhyDtpostkn control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDDtPhyDtpostkn As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TTDjdgmntep control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDjdgmntep As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''TXTappeal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTappeal As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTfdpCaseno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTfdpCaseno As Global.TTtext.FRW.TTtext

    '''<summary>
    '''TXTepfail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TXTepfail As Global.TTtext.FRW.TTtext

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
    Protected WithEvents TTDAOFPOSSIONDT As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''LTTDAOFNOTICEISSEDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDAOFNOTICEISSEDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDAOFNOTICEISSEDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDAOFNOTICEISSEDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDAOFNOTICEISSEDT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDAOFNOTICEISSEDT As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''LTTDAOFSALEDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTDAOFSALEDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTDAOFSALEDT_TEXT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTDAOFSALEDT_TEXT As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TTDAOFSALEDT control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TTDAOFSALEDT As Global.TTDateWeb.TTControl.TTDateWeb

    '''<summary>
    '''lttsfVALOFPROPERTY control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lttsfVALOFPROPERTY As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VttsfVALOFPROPERTY control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VttsfVALOFPROPERTY As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ttsfVALOFPROPERTY control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ttsfVALOFPROPERTY As Global.TTtext.FRW.TTtext

    '''<summary>
    '''LCBOFMULFINANCE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOFMULFINANCE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOFMULFINANCE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOFMULFINANCE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CBOFMULFINANCE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOFMULFINANCE As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''LCBOFRAUD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LCBOFRAUD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VCBOFRAUD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VCBOFRAUD As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CBOFRAUD control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CBOFRAUD As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''VTXTDocType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTXTDocType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTTNDocNum control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTTNDocNum As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''VTTNDocNum control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents VTTNDocNum As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_CustomerInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_CustomerInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_LoanInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_LoanInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_AccountInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_AccountInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_InterestInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_InterestInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_RepaymentInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_RepaymentInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LTXTGN_RemarkInformation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LTXTGN_RemarkInformation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''btnHidden control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''divDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divKeyF control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
