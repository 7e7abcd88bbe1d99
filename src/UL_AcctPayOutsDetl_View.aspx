<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_AcctPayOutsDetl_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>PayOut Account Details</title>
<script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body>
<form id="Form1" method="post" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
<div id="TTToolBar"></div>
<div id="divKeyF" runat="server"><table>
<tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="..." /> <asp:Label ID="VTXTAcctID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /> <asp:Label ID="VTXTBrID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPrdID" runat="server" /></td><td><tt:TTtext ID="TXTPrdID" runat="server" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="..." /> <asp:Label ID="VTXTPrdID" runat="server" /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td></td><td><input type="button" id="btnAddToGRDGrdAcctPayOut" runat="server" value="AddToGRDGrdAcctPayOut" /></td></tr>
<tr><td><asp:Label ID="LBTNGrdValdn" runat="server" /></td><td><input type="button" id="BTNGrdValdn" runat="server" value="GrdValdn" /></td></tr>
<tr><td></td><td><gr:Grid ID="GRDGrdAcctPayOut" runat="server" /> <asp:Label ID="VGRDGrdAcctPayOut" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBAcctName" runat="server" /></td><td><asp:TextBox ID="VLBAcctName" runat="server" /></td></tr>
<tr><td colspan="2"><table id="GrdAcctPayOut">
<tr><td><asp:Label ID="LCHKExcessAmtCredit" runat="server" /></td><td><asp:CheckBox ID="CHKExcessAmtCredit" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCHKRemove" runat="server" /></td><td><asp:CheckBox ID="CHKRemove" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBCreditPercentage" runat="server" /></td><td><asp:TextBox ID="VLBCreditPercentage" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBDestAcctName" runat="server" /></td><td><asp:TextBox ID="VLBDestAcctName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBDestAcctNo" runat="server" /></td><td><asp:TextBox ID="VLBDestAcctNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBDestLdgrFolioNo" runat="server" /></td><td><asp:TextBox ID="VLBDestLdgrFolioNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBDestMicrNo" runat="server" /></td><td><asp:TextBox ID="VLBDestMicrNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBDestPrdID" runat="server" /></td><td><asp:TextBox ID="VLBDestPrdID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPayOutAcctID" runat="server" /></td><td><asp:TextBox ID="VLBPayOutAcctID" runat="server" /> <asp:Label ID="VVLBPayOutAcctID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPayoutAcctName" runat="server" /></td><td><asp:TextBox ID="VLBPayoutAcctName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPayOutBrID" runat="server" /></td><td><asp:TextBox ID="VLBPayOutBrID" runat="server" /> <asp:TextBox ID="DVLBPayOutBrID" runat="server" /> <asp:Label ID="VVLBPayOutBrID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPayOutPrdID" runat="server" /></td><td><asp:TextBox ID="VLBPayOutPrdID" runat="server" /> <asp:TextBox ID="DVLBPayOutPrdID" runat="server" /> <asp:Label ID="VVLBPayOutPrdID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPayOutType" runat="server" /></td><td><asp:TextBox ID="VLBPayOutType" runat="server" /> <asp:TextBox ID="DVLBPayOutType" runat="server" /> <asp:Label ID="VVLBPayOutType" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBSequenceNo" runat="server" /></td><td><asp:TextBox ID="VLBSequenceNo" runat="server" /> <asp:Label ID="VVLBSequenceNo" runat="server" /></td></tr>
</table></td></tr>
</table></div>
<div>
<input type="button" id="btnChildMnu" runat="server" value="ChildMnu" />
<input type="button" id="BtnParent" runat="server" value="Parent" />
<input type="button" id="BtnClose" runat="server" value="Close" />
<input type="button" id="BtnHome" runat="server" value="Home" />
<input type="button" id="BtnLogout" runat="server" value="Logout" />
<input type="button" id="BtnExit" runat="server" value="Exit" />
<input type="button" id="BtnHelp" runat="server" value="Help" />
<input type="button" id="btnGetIt" runat="server" value="GetIt" />
<asp:Xml ID="Xml1" runat="server" />
<asp:Xml ID="Xml2" runat="server" />
<asp:Label ID="msgvalue" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" value="GHUHidden" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnHdnErrMsg" runat="server" value="HdnErrMsg" />
<input type="text" id="txtGetIt" runat="server" />
<input type="button" id="btnToolHidden" runat="server" value="ToolHidden" />
<input type="hidden" id="ToolTxt" runat="server" />
<input type="hidden" id="PrevToolTxt" runat="server" />
<input type="hidden" id="HdnErrMsgTxt" runat="server" />
<input type="hidden" id="HdnMenuID" runat="server" />
<input type="hidden" id="HdnScreenID" runat="server" />
<input type="hidden" id="Hdnxml" runat="server" />
<input type="hidden" id="hdndt" runat="server" />
<asp:Label ID="LBLCmpName" runat="server" />
<asp:Label ID="sbProcess" runat="server" />
<input type="hidden" id="HdnStrTag" runat="server" />
<input type="hidden" id="HDN_HDU_PK_ID" runat="server" />
<input type="hidden" id="HdnDynTlBrChange" runat="server" />
<input type="hidden" id="HDN_URL" runat="server" />
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNAmtLdgr" runat="server" />
<input type="hidden" id="HDNIsOwnBank" runat="server" />
<input type="hidden" id="HDNMnuID" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNPayoutAcctValue" runat="server" />
<input type="hidden" id="HDNPayOutID" runat="server" />
<input type="hidden" id="HDNScrMVal" runat="server" />
<asp:Label ID="VHDNIsOwnBank" runat="server" />
<asp:Label ID="LTXTPGCaption" runat="server" />
<input type="button" id="btnHidden" runat="server" value="Hidden" />
</div>
</form>
</body>
</html>
