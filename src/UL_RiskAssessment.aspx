<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_RiskAssessment" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>RiskAssessment</title>
<script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body>
<form id="Form1" method="post" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div><asp:Label ID="LBLCmpName" runat="server" /> <asp:Label ID="LTXTPGCaption" runat="server" /> <input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Logout" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /> <input type="button" id="btnChildMnu" runat="server" value="Menu" /> <input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<asp:Xml ID="Xml1" runat="server" />
<asp:Xml ID="Xml2" runat="server" />
<div id="divKeyF" runat="server"><table>
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTPrdID" runat="server" /></td><td><tt:TTtext ID="TXTPrdID" runat="server" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <asp:Label ID="VTXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <asp:Label ID="VTXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="..." /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td><asp:Label ID="LTTDAcctOpeningDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDAcctOpeningDate" runat="server" /> <asp:Label ID="VTTDAcctOpeningDate_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAcctName" runat="server" /></td><td><tt:TTtext ID="TXTAcctName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTBnkAcctID" runat="server" /></td><td><tt:TTtext ID="TXTBnkAcctID" runat="server" /> <asp:Label ID="VTXTBnkAcctID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTOBnkID" runat="server" /></td><td><tt:TTtext ID="TXTOBnkID" runat="server" /> <asp:TextBox ID="DTXTOBnkID" runat="server" /> <asp:Label ID="VTXTOBnkID" runat="server" /> <input type="button" id="TTFTXTOBnkID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTOBrID" runat="server" /></td><td><tt:TTtext ID="TXTOBrID" runat="server" /> <asp:TextBox ID="DTXTOBrID" runat="server" /> <asp:Label ID="VTXTOBrID" runat="server" /> <input type="button" id="TTFTXTOBrID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTSigAuthority" runat="server" /></td><td><tt:TTtext ID="TXTSigAuthority" runat="server" /> <asp:Label ID="VTXTSigAuthority" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TXTOCC1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TXTOCCOLD1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtPos1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtPos3" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="Txtage1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtEdu1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="Txtser1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtIncase1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtIncase2" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtIncase3" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtBus1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtBus2" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtGood1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtCib1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtCib2" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtCib3" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtIIr1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TXTOLDIIR1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtOth1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtNet1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TXTOLDNET1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtNet3" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtLtv1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TXTOLDLTV1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtPrime1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TXTOLDPRIME1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtAdd1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtMode1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtRepay1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="Txtper1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtBorr1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="Txtcheq1" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="TxtRisk" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="Txttotal" runat="server" /></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCBOOCC1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCBOOCC4" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCboPos1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCboPos2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCboPos3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCboAGE1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCboAGE2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCboAGE3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCBoEdu1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCBoEdu2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCBoser1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td><asp:Label ID="LCBOStatus" runat="server" /></td><td><asp:DropDownList ID="CBOStatus" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOStatus" runat="server" /></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCBoser2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCBoIncase1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCBoIncase2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LCBoIncase3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboBus1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboBus2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboGood1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboCib1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboCib2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboCib3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboIIr1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboIIr2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboIIr3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboOth1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboOth2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboNet1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboNet2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboNet3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboLtv1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboLtv2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboPrime1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboPrime2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboAdd1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboMode1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboMode2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboMode3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboBorr1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="Lcboper1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="Lcboper2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="Lcboper3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboRepay1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboRepay2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboRepay3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="LcboRepay4" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="Lcbocheq1" runat="server" AutoPostBack="true"><asp:ListItem Value=""><Select></asp:ListItem><asp:ListItem Value="6">High</asp:ListItem><asp:ListItem Value="4">Medium</asp:ListItem><asp:ListItem Value="2">Low</asp:ListItem><asp:ListItem Value="0">Nil</asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="Lcbocheq2" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="Lcbocheq3" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td></td><td><asp:DropDownList ID="Lcbocheq4" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td><asp:Label ID="LADDAddress" runat="server" /></td><td><input type="button" id="ADDAddress" runat="server" value="Address" /> <asp:Label ID="VADDAddress" runat="server" /></td></tr>
</table></div>
<div><asp:Label ID="VHDNHAddTr" runat="server" /> <asp:Label ID="LTXTOCC" runat="server" /> <input type="button" id="btnHidden" runat="server" style="display:none" /> <asp:Label ID="msgvalue" runat="server" /> <input type="button" id="btnGHUHidden" runat="server" style="display:none" /> <input type="hidden" id="HDNCommon" runat="server" /> <input type="hidden" id="HdnPageQryStrVal" runat="server" /> <input type="hidden" id="HdnScrType" runat="server" /> <input type="hidden" id="HdnErrMsgvalue" runat="server" /> <input type="button" id="btnHdnErrMsg" runat="server" style="display:none" /> <input type="button" id="btnToolHidden" runat="server" style="display:none" /> <input type="hidden" id="ToolTxt" runat="server" /> <input type="hidden" id="PrevToolTxt" runat="server" /> <input type="hidden" id="HdnErrMsgTxt" runat="server" /> <input type="hidden" id="HdnMenuID" runat="server" /> <input type="hidden" id="HdnScreenID" runat="server" /> <input type="hidden" id="Hdnxml" runat="server" /> <input type="hidden" id="hdndt" runat="server" /> <asp:Label ID="sbProcess" runat="server" /> <input type="hidden" id="HdnStrTag" runat="server" /> <input type="hidden" id="HDN_HDU_PK_ID" runat="server" /> <input type="hidden" id="HDNDynTlBrChange" runat="server" /> <input type="hidden" id="HDN_URL" runat="server" /> <input type="hidden" id="HDNDisableAll" runat="server" /> <input type="hidden" id="HDNAddressRO" runat="server" /> <input type="hidden" id="HDNBusnsDt" runat="server" /> <input type="hidden" id="HDNHAddTr" runat="server" /> <input type="hidden" id="HDNOprBrid" runat="server" /></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
</form>
</body>
</html>
