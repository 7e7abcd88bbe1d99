<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_LetterOfCredit_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>LetterOfCredit_View</title>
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
<tr><td><asp:Label ID="LLBLPrdID" runat="server" /></td><td><asp:TextBox ID="LBLPrdID" runat="server" /> <asp:TextBox ID="DLBLPrdID" runat="server" /> <asp:Label ID="VLBLPrdID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <asp:TextBox ID="DTXTAcctID" runat="server" /> <asp:Label ID="VTXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="..." /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td><asp:Label ID="LMULBenBankCredit" runat="server" /></td><td><asp:TextBox ID="MULBenBankCredit" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LMULBenCharges" runat="server" /></td><td><asp:TextBox ID="MULBenCharges" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LMULConditions" runat="server" /></td><td><asp:TextBox ID="MULConditions" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LMULCreditavailby" runat="server" /></td><td><asp:TextBox ID="MULCreditavailby" runat="server" TextMode="MultiLine" /> <asp:Label ID="VMULCreditavailby" runat="server" /></td></tr>
<tr><td><asp:Label ID="LMULCreditavailwith" runat="server" /></td><td><asp:TextBox ID="MULCreditavailwith" runat="server" TextMode="MultiLine" /> <asp:Label ID="VMULCreditavailwith" runat="server" /></td></tr>
<tr><td><asp:Label ID="LMULDocuments" runat="server" /></td><td><asp:TextBox ID="MULDocuments" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LMULDraftsToBeDrawn" runat="server" /></td><td><asp:TextBox ID="MULDraftsToBeDrawn" runat="server" TextMode="MultiLine" /> <asp:Label ID="VMULDraftsToBeDrawn" runat="server" /></td></tr>
<tr><td><asp:Label ID="LMULGoodsDescription" runat="server" /></td><td><asp:TextBox ID="MULGoodsDescription" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LMULInstruction" runat="server" /></td><td><asp:TextBox ID="MULInstruction" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LMULPresentedDoc" runat="server" /></td><td><asp:TextBox ID="MULPresentedDoc" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LTTDDateofIssue_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDateofIssue" runat="server" /> <asp:Label ID="VTTDDateofIssue_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDExpiryDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDExpiryDate" runat="server" /> <asp:Label ID="VTTDExpiryDate_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDLatestShipDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDLatestShipDt" runat="server" /> <asp:Label ID="VTTDLatestShipDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNAmount" runat="server" /></td><td><tt:TTtext ID="TTNAmount" runat="server" /> <asp:Label ID="VTTNAmount" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTBenName" runat="server" /></td><td><tt:TTtext ID="TXTBenName" runat="server" /> <asp:Label ID="VTXTBenName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTCountry" runat="server" /></td><td><tt:TTtext ID="TXTCountry" runat="server" /> <asp:Label ID="VTXTCountry" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTCustName" runat="server" /></td><td><tt:TTtext ID="TXTCustName" runat="server" /> <asp:Label ID="VTXTCustName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTCustomerID" runat="server" /></td><td><tt:TTtext ID="TXTCustomerID" runat="server" AutoPostBack="true" /> <asp:Label ID="VTXTCustomerID" runat="server" /> <input type="button" id="TTFTXTCustomerID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTDeferredpayment" runat="server" /></td><td><tt:TTtext ID="TXTDeferredpayment" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPartialshipment" runat="server" /></td><td><tt:TTtext ID="TXTPartialshipment" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPlace" runat="server" /></td><td><tt:TTtext ID="TXTPlace" runat="server" /> <asp:Label ID="VTXTPlace" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTShipmentfrom" runat="server" /></td><td><tt:TTtext ID="TXTShipmentfrom" runat="server" /> <asp:Label ID="VTXTShipmentfrom" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTShipmentto" runat="server" /></td><td><tt:TTtext ID="TXTShipmentto" runat="server" /> <asp:Label ID="VTXTShipmentto" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTTransshipments" runat="server" /></td><td><tt:TTtext ID="TXTTransshipments" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTTypeOfLC" runat="server" /></td><td><tt:TTtext ID="TXTTypeOfLC" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTUsance" runat="server" /></td><td><tt:TTtext ID="TXTUsance" runat="server" /> <asp:Label ID="VTXTUsance" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTVariation" runat="server" /></td><td><tt:TTtext ID="TXTVariation" runat="server" /> <asp:Label ID="VTXTVariation" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCHKAcctLevelAdd" runat="server" /></td><td><asp:CheckBox ID="CHKAcctLevelAdd" runat="server" /></td></tr>
<tr><td><asp:Label ID="LBTNADDRESS" runat="server" /></td><td><input type="button" id="BTNADDRESS" runat="server" value="Address" /></td></tr>
<tr><td><asp:Label ID="LBTNBenAddr" runat="server" /></td><td><input type="button" id="BTNBenAddr" runat="server" value="Beneficiary Address" /> <asp:Label ID="VBTNBenAddr" runat="server" /></td></tr>
</table></div>
<div><asp:Label ID="LTXTGN_CustomerInformation" runat="server" /> <asp:Label ID="LTXTGN_BeneficiaryInformation" runat="server" /> <asp:Label ID="LTXTGN_LCInformation" runat="server" /> <asp:Label ID="LTXTGN_ShipmentInformation" runat="server" /> <asp:Label ID="LTXTGN_Others" runat="server" /> <input type="button" id="btnHidden" runat="server" style="display:none" /> <asp:Label ID="msgvalue" runat="server" /> <input type="button" id="btnGHUHidden" runat="server" style="display:none" /> <input type="hidden" id="HDNCommon" runat="server" /> <input type="hidden" id="HdnPageQryStrVal" runat="server" /> <input type="hidden" id="HdnScrType" runat="server" /> <input type="hidden" id="HdnErrMsgvalue" runat="server" /> <input type="button" id="btnHdnErrMsg" runat="server" style="display:none" /> <input type="button" id="btnToolHidden" runat="server" style="display:none" /> <input type="hidden" id="ToolTxt" runat="server" /> <input type="hidden" id="PrevToolTxt" runat="server" /> <input type="hidden" id="HdnErrMsgTxt" runat="server" /> <input type="hidden" id="HdnMenuID" runat="server" /> <input type="hidden" id="HdnScreenID" runat="server" /> <input type="hidden" id="Hdnxml" runat="server" /> <input type="hidden" id="hdndt" runat="server" /> <asp:Label ID="sbProcess" runat="server" /> <input type="hidden" id="HdnStrTag" runat="server" /> <input type="hidden" id="HDN_HDU_PK_ID" runat="server" /> <input type="hidden" id="HdnDynTlBrChange" runat="server" /> <input type="hidden" id="HDN_URL" runat="server" /> <input type="hidden" id="HDNDisableAll" runat="server" /> <input type="hidden" id="HDNBenAddressHdn" runat="server" /> <input type="hidden" id="HDNBenAddressRdOnly" runat="server" /> <input type="hidden" id="HDNBusinessDt" runat="server" /> <input type="hidden" id="HDNCusAddressHdn" runat="server" /> <input type="hidden" id="HDNCusAddressRdOnly" runat="server" /> <input type="hidden" id="HDNOprBrid" runat="server" /></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
</form>
</body>
</html>
