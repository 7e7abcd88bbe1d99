<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_LnApplnReg_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>LnApplnReg_Add</title>
<script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body>
<form id="Form1" method="post" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div><asp:Label ID="LBLCmpName" runat="server" /> <asp:Label ID="LTXTPGCaption" runat="server" /> <input type="button" id="BtnParent" runat="server" value="..." /> <input type="button" id="BtnClose" runat="server" value="..." /> <input type="button" id="BtnHome" runat="server" value="..." /> <input type="button" id="BtnLogout" runat="server" value="..." /> <input type="button" id="BtnExit" runat="server" value="..." /> <input type="button" id="BtnHelp" runat="server" value="..." /> <input type="button" id="btnChildMnu" runat="server" value="..." /> <input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="..." /></div>
<asp:Xml ID="Xml1" runat="server" />
<asp:Xml ID="Xml2" runat="server" />
<div id="divKeyF" runat="server"><table>
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTPrdID" runat="server" /></td><td><tt:TTtext ID="TXTPrdID" runat="server" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <asp:Label ID="VTXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTLANo" runat="server" /></td><td><tt:TTtext ID="TXTLANo" runat="server" /> <asp:TextBox ID="DTXTLANo" runat="server" /> <asp:Label ID="VTXTLANo" runat="server" /> <input type="button" id="TTFTXTLANo" runat="server" value="..." /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td><asp:Label ID="LTTDBCS_Sent_HO_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDBCS_Sent_HO" runat="server" /> <asp:Label ID="VTTDBCS_Sent_HO_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDDateoffinalDisb_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDateoffinalDisb" runat="server" /> <asp:Label ID="VTTDDateoffinalDisb_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDDateoffirstDisb_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDateoffirstDisb" runat="server" /> <asp:Label ID="VTTDDateoffirstDisb_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDEVC_Sent_HO_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDEVC_Sent_HO" runat="server" /> <asp:Label ID="VTTDEVC_Sent_HO_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDInspectionDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDInspectionDate" runat="server" /> <asp:Label ID="VTTDInspectionDate_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDLSONODate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDLSONODate" runat="server" /> <asp:Label ID="VTTDLSONODate_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDReceiptDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDReceiptDate" runat="server" /> <asp:Label ID="VTTDReceiptDate_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDSancDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDSancDate" runat="server" /> <asp:Label ID="VTTDSancDate_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDServDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDServDate" runat="server" /> <asp:Label ID="VTTDServDate_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNAmtApplied" runat="server" /></td><td><tt:TTtext ID="TTNAmtApplied" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNAmtRecommended" runat="server" /></td><td><tt:TTtext ID="TTNAmtRecommended" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNLoanAmt" runat="server" /></td><td><tt:TTtext ID="TTNLoanAmt" runat="server" /> <asp:Label ID="VTTNLoanAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNLSONO" runat="server" /></td><td><tt:TTtext ID="TTNLSONO" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNRecNo" runat="server" /></td><td><tt:TTtext ID="TTNRecNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNSancAmt" runat="server" /></td><td><tt:TTtext ID="TTNSancAmt" runat="server" /> <asp:Label ID="VTTNSancAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNServAmout" runat="server" /></td><td><tt:TTtext ID="TTNServAmout" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAppFName" runat="server" /></td><td><tt:TTtext ID="TXTAppFName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAppLName" runat="server" /></td><td><tt:TTtext ID="TXTAppLName" runat="server" /> <asp:Label ID="VTXTAppLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTCusID" runat="server" /></td><td><tt:TTtext ID="TXTCusID" runat="server" AutoPostBack="true" /> <asp:Label ID="VTXTCusID" runat="server" /> <input type="button" id="TTFTXTCusID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTInitial" runat="server" /></td><td><tt:TTtext ID="TXTInitial" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTJointID" runat="server" /></td><td><tt:TTtext ID="TXTJointID" runat="server" AutoPostBack="true" /> <asp:Label ID="VTXTJointID" runat="server" /> <input type="button" id="TTFTXTJointID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTLoanNo" runat="server" /></td><td><tt:TTtext ID="TXTLoanNo" runat="server" /> <input type="button" id="TTFTXTLoanNo" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTMemberNo" runat="server" /></td><td><tt:TTtext ID="TXTMemberNo" runat="server" /> <asp:Label ID="VTXTMemberNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTMemLName" runat="server" /></td><td><tt:TTtext ID="TXTMemLName" runat="server" /> <asp:Label ID="VTXTMemLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTMemNo" runat="server" /></td><td><tt:TTtext ID="TXTMemNo" runat="server" /> <asp:Label ID="VTXTMemNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPrdName" runat="server" /></td><td><tt:TTtext ID="TXTPrdName" runat="server" /> <asp:Label ID="VTXTPrdName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPurpose" runat="server" /></td><td><tt:TTtext ID="TXTPurpose" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTSanctionBy" runat="server" /></td><td><tt:TTtext ID="TXTSanctionBy" runat="server" /> <asp:TextBox ID="DTXTSanctionBy" runat="server" /> <input type="button" id="TTFTXTSanctionBy" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LCBOApplnStatus" runat="server" /></td><td><asp:DropDownList ID="CBOApplnStatus" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="P">Pending</asp:ListItem><asp:ListItem Value="S">Sanctioned</asp:ListItem><asp:ListItem Value="R">Rejected</asp:ListItem></asp:DropDownList></td></tr>
<tr><td><asp:Label ID="LCBOServCharge" runat="server" /></td><td><asp:DropDownList ID="CBOServCharge" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="Y">Yes</asp:ListItem><asp:ListItem Value="N">No</asp:ListItem></asp:DropDownList></td></tr>
<tr><td><asp:Label ID="LCBOTitle" runat="server" /></td><td><asp:DropDownList ID="CBOTitle" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="Mr">Mr</asp:ListItem><asp:ListItem Value="Mrs">Mrs</asp:ListItem><asp:ListItem Value="Ms">Ms</asp:ListItem></asp:DropDownList></td></tr>
<tr><td><asp:Label ID="LCBOType" runat="server" /></td><td><asp:DropDownList ID="CBOType" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem Value="J">Joint Applicant</asp:ListItem><asp:ListItem Value="G">Guarantor</asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOType" runat="server" /></td></tr>
<tr><td></td><td><gr:Grid ID="GRDGRID" runat="server" /> <asp:Label ID="VGRDGRID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LADDADDRESS" runat="server" /></td><td><input type="button" id="ADDADDRESS" runat="server" value="Address" /> <asp:Label ID="VADDADDRESS" runat="server" /></td></tr>
<tr><td><asp:Label ID="LADDNomAdd" runat="server" /></td><td><input type="button" id="ADDNomAdd" runat="server" value="Nominee Address" /> <asp:Label ID="VADDNomAdd" runat="server" /></td></tr>
<tr><td></td><td><input type="button" id="btnAddToGRDGRID" runat="server" value="..." /></td></tr>
</table></div>
<div><asp:Label ID="msgvalue" runat="server" /> <input type="button" id="btnGHUHidden" runat="server" style="display:none" /> <input type="hidden" id="HDNCommon" runat="server" /> <input type="hidden" id="HdnPageQryStrVal" runat="server" /> <input type="hidden" id="HdnScrType" runat="server" /> <input type="hidden" id="HdnErrMsgvalue" runat="server" /> <input type="button" id="btnHdnErrMsg" runat="server" style="display:none" /> <input type="button" id="btnToolHidden" runat="server" style="display:none" /> <input type="hidden" id="ToolTxt" runat="server" /> <input type="hidden" id="PrevToolTxt" runat="server" /> <input type="hidden" id="HdnErrMsgTxt" runat="server" /> <input type="hidden" id="HdnMenuID" runat="server" /> <input type="hidden" id="HdnScreenID" runat="server" /> <input type="hidden" id="Hdnxml" runat="server" /> <input type="hidden" id="hdndt" runat="server" /> <asp:Label ID="sbProcess" runat="server" /> <input type="hidden" id="HdnStrTag" runat="server" /> <input type="hidden" id="HDN_HDU_PK_ID" runat="server" /> <input type="hidden" id="HdnDynTlBrChange" runat="server" /> <input type="hidden" id="HDN_URL" runat="server" /> <input type="hidden" id="HDNDisableAll" runat="server" /> <input type="hidden" id="hdnGrdRecStatus" runat="server" /> <input type="hidden" id="HDNAddCO" runat="server" /> <input type="hidden" id="HDNAddress" runat="server" /> <input type="hidden" id="HDNAddRO" runat="server" /> <input type="hidden" id="HDNBusnsDate" runat="server" /> <input type="hidden" id="HDNNominAddr" runat="server" /> <input type="hidden" id="HDNOprBrID" runat="server" /> <input type="button" id="btnHidden" runat="server" style="display:none" /></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
</form>
</body>
</html>
