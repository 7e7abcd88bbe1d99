<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_LON_ERT" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>EMI / ROI / Tenure Revision</title>
<script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body>
<form id="Form1" method="post" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
<div id="TTToolBar"></div>
<div id="divKeyF" runat="server"><table>
<tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <asp:TextBox ID="DTXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="..." /> <asp:Label ID="VTXTAcctID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /> <asp:Label ID="VTXTBrID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPrdID" runat="server" /></td><td><tt:TTtext ID="TXTPrdID" runat="server" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="..." /> <asp:Label ID="VTXTPrdID" runat="server" /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td><asp:Label ID="LTXTChequeNo" runat="server" /></td><td><tt:TTtext ID="TXTChequeNo" runat="server" /> <asp:Label ID="VTXTChequeNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOPurpose" runat="server" /></td><td><asp:DropDownList ID="CBOPurpose" runat="server" /> <asp:Label ID="VCBOPurpose" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDChequeDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDChequeDt" runat="server" /> <asp:Label ID="VTTDChequeDt_TEXT" runat="server" /></td></tr>
<tr><td colspan="2"><asp:Panel ID="PanelLR" runat="server"><table><tr><td><asp:Label ID="LTXTRevLnAmt" runat="server" /></td><td><asp:TextBox ID="TXTRevLnAmt" runat="server" /></td></tr><tr><td><asp:Label ID="LTXTRevEMI" runat="server" /></td><td><asp:TextBox ID="TXTRevEMI" runat="server" /></td></tr><tr><td><asp:Label ID="LTXTRevTenure" runat="server" /></td><td><asp:TextBox ID="TXTRevTenure" runat="server" /></td></tr><tr><td></td><td><asp:RadioButton ID="RB1" runat="server" GroupName="RB" /></td></tr><tr><td></td><td><asp:RadioButton ID="RB2" runat="server" GroupName="RB" /></td></tr><tr><td></td><td><asp:RadioButton ID="RB3" runat="server" GroupName="RB" /></td></tr></table></asp:Panel></td></tr>
<tr><td colspan="2"><asp:Panel ID="SubPanel1" runat="server"><table><tr><td><asp:Label ID="LTXTSanctnAmt" runat="server" /></td><td><asp:TextBox ID="TXTSanctnAmt" runat="server" /></td></tr><tr><td><asp:Label ID="LTXTLnAmt" runat="server" /></td><td><asp:TextBox ID="TXTLnAmt" runat="server" /></td></tr><tr><td><asp:Label ID="LTXTEMI" runat="server" /></td><td><asp:TextBox ID="TXTEMI" runat="server" /></td></tr><tr><td><asp:Label ID="LTXTETENR" runat="server" /></td><td><asp:TextBox ID="TXTETENR" runat="server" /></td></tr><tr><td><asp:Label ID="LTXTEROI" runat="server" /></td><td><asp:TextBox ID="TXTEROI" runat="server" /></td></tr></table></asp:Panel></td></tr>
<tr><td colspan="2"><asp:Panel ID="PanelROI" runat="server"><table><tr><td></td><td><asp:RadioButton ID="RBROI1" runat="server" GroupName="RBROI" /></td></tr><tr><td></td><td><asp:RadioButton ID="RBROI2" runat="server" GroupName="RBROI" /></td></tr><tr><td><asp:Label ID="LTXTRevROI" runat="server" /></td><td><asp:TextBox ID="TXTRevROI" runat="server" /></td></tr><tr><td><asp:Label ID="LTXTNewROI" runat="server" /></td><td><asp:TextBox ID="TXTNewROI" runat="server" /></td></tr><tr><td></td><td><asp:RadioButton ID="RBROI3" runat="server" GroupName="RBROI" /></td></tr></table></asp:Panel></td></tr>
<tr><td colspan="2"><asp:Panel ID="PanelEMI" runat="server"><table><tr><td><asp:Label ID="LTXTNewEMI" runat="server" /></td><td><asp:TextBox ID="TXTNewEMI" runat="server" /></td></tr><tr><td></td><td><asp:RadioButton ID="RBEMI1" runat="server" GroupName="RBEMI" /></td></tr><tr><td></td><td><asp:RadioButton ID="RBEMI2" runat="server" GroupName="RBEMI" /></td></tr><tr><td></td><td><asp:RadioButton ID="RBEMI3" runat="server" GroupName="RBEMI" /></td></tr></table></asp:Panel></td></tr>
<tr><td colspan="2"><asp:Panel ID="PanelTenr" runat="server"><table><tr><td><asp:Label ID="LTXTNewTenr" runat="server" /></td><td><asp:TextBox ID="TXTNewTenr" runat="server" /></td></tr><tr><td></td><td><asp:RadioButton ID="RBTenr1" runat="server" GroupName="RBTenr" /></td></tr><tr><td></td><td><asp:RadioButton ID="RBTenr2" runat="server" GroupName="RBTenr" /></td></tr><tr><td></td><td><asp:RadioButton ID="RBTenr3" runat="server" GroupName="RBTenr" /></td></tr></table></asp:Panel></td></tr>
</table></div>
<div>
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
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNROI" runat="server" />
<input type="hidden" id="HDNEMI" runat="server" />
<input type="hidden" id="HDNTENR" runat="server" />
<asp:Label ID="LTXTPGCaption" runat="server" />
<input type="button" id="btnHidden" runat="server" value="Hidden" />
<input type="button" id="btnChildMnu" runat="server" value="ChildMnu" />
<input type="button" id="BtnParent" runat="server" value="Parent" />
<input type="button" id="BtnClose" runat="server" value="Close" />
<input type="button" id="BtnHome" runat="server" value="Home" />
<input type="button" id="BtnLogout" runat="server" value="Logout" />
<input type="button" id="BtnExit" runat="server" value="Exit" />
<input type="button" id="BtnHelp" runat="server" value="Help" />
<asp:Xml ID="Xml1" runat="server" />
<asp:Xml ID="Xml2" runat="server" />
<asp:Label ID="msgvalue" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" value="GHUHidden" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnHdnErrMsg" runat="server" value="HdnErrMsg" />
<input type="button" id="btnGetIt" runat="server" value="GetIt" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
</div>
</form>
</body>
</html>
