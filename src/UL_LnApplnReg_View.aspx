<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_LnApplnReg_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>LnApplnReg_View</title>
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
<tr><td><asp:Label ID="LTXTJointID" runat="server" /></td><td><tt:TTtext ID="TXTJointID" runat="server" /> <asp:Label ID="VTXTJointID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTType" runat="server" /></td><td><tt:TTtext ID="TXTType" runat="server" /> <asp:Label ID="VTXTType" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBAmtApplied" runat="server" /></td><td><asp:TextBox ID="VLBAmtApplied" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBAmtRecommended" runat="server" /></td><td><asp:TextBox ID="VLBAmtRecommended" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBAppFName" runat="server" /></td><td><asp:TextBox ID="VLBAppFName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBAppLName" runat="server" /></td><td><asp:TextBox ID="VLBAppLName" runat="server" /> <asp:Label ID="VVLBAppLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBApplnStatus" runat="server" /></td><td><asp:TextBox ID="VLBApplnStatus" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBBCS_Sent_HO" runat="server" /></td><td><asp:TextBox ID="VLBBCS_Sent_HO" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBCusID" runat="server" /></td><td><asp:TextBox ID="VLBCusID" runat="server" /> <asp:Label ID="VVLBCusID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBDateoffinalDisb" runat="server" /></td><td><asp:TextBox ID="VLBDateoffinalDisb" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBDateoffirstDisb" runat="server" /></td><td><asp:TextBox ID="VLBDateoffirstDisb" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBEVC_Sent_HO" runat="server" /></td><td><asp:TextBox ID="VLBEVC_Sent_HO" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBInitial" runat="server" /></td><td><asp:TextBox ID="VLBInitial" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBInspectionDate" runat="server" /></td><td><asp:TextBox ID="VLBInspectionDate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBLoanAmt" runat="server" /></td><td><asp:TextBox ID="VLBLoanAmt" runat="server" /> <asp:Label ID="VVLBLoanAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBLoanNo" runat="server" /></td><td><asp:TextBox ID="VLBLoanNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBLSONO" runat="server" /></td><td><asp:TextBox ID="VLBLSONO" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBLSONODate" runat="server" /></td><td><asp:TextBox ID="VLBLSONODate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBMemberNo" runat="server" /></td><td><asp:TextBox ID="VLBMemberNo" runat="server" /> <asp:Label ID="VVLBMemberNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBMemLName" runat="server" /></td><td><asp:TextBox ID="VLBMemLName" runat="server" /> <asp:Label ID="VVLBMemLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBMemNo" runat="server" /></td><td><asp:TextBox ID="VLBMemNo" runat="server" /> <asp:Label ID="VVLBMemNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPrdName" runat="server" /></td><td><asp:TextBox ID="VLBPrdName" runat="server" /> <asp:Label ID="VVLBPrdName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPurpose" runat="server" /></td><td><asp:TextBox ID="VLBPurpose" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBReceiptDate" runat="server" /></td><td><asp:TextBox ID="VLBReceiptDate" runat="server" /> <asp:Label ID="VVLBReceiptDate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBRecNo" runat="server" /></td><td><asp:TextBox ID="VLBRecNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBSancAmt" runat="server" /></td><td><asp:TextBox ID="VLBSancAmt" runat="server" /> <asp:Label ID="VVLBSancAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBSancDate" runat="server" /></td><td><asp:TextBox ID="VLBSancDate" runat="server" /> <asp:Label ID="VVLBSancDate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBSanctionBy" runat="server" /></td><td><asp:TextBox ID="VLBSanctionBy" runat="server" /> <asp:TextBox ID="DVLBSanctionBy" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBServAmout" runat="server" /></td><td><asp:TextBox ID="VLBServAmout" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBServCharge" runat="server" /></td><td><asp:TextBox ID="VLBServCharge" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBServDate" runat="server" /></td><td><asp:TextBox ID="VLBServDate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBTitle" runat="server" /></td><td><asp:TextBox ID="VLBTitle" runat="server" /></td></tr>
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
