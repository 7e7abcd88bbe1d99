' The controls of UL_PDCScreen_NEW_EMP.aspx that the page's code uses and its other files do not declare.
Partial Public Class UL_PDCScreen_NEW_EMP

    Protected WithEvents AcctNo As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents StaffNo As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents TXTCMPID As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTCMPID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTRECEIPT As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTXTBRSPrdId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TTFTXTBRSPrdId As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTXTBRSAcctId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TTFTXTBRSAcctId As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTBRDID As Global.TTtext.FRW.TTtext
    Protected WithEvents TTNTotalChequeAmount As Global.TTtext.FRW.TTtext
    Protected WithEvents TTNToChequeNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBRID_BRS_tInstrAcctLink As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTCMPID1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPRDID As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTPRDID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents DXTAcctID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTInstrNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBankName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDraweeBr As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTMICRNO As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTChequeNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAmount As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBankName_SAM_tPDC As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDraweeBranch As Global.TTtext.FRW.TTtext
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Button2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents TextBox2 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton

End Class
