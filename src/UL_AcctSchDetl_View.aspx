<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_AcctSchDetl_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>Loan Rephasement</title>
<script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body>
<form id="Form1" method="post" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
<div id="TTToolBar"></div>
<div id="divKeyF" runat="server"><table>
<tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <asp:TextBox ID="DTXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="..." /> <asp:Label ID="VTXTAcctID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTRevID" runat="server" /></td><td><tt:TTtext ID="TXTRevID" runat="server" /> <asp:TextBox ID="DTXTRevID" runat="server" /> <input type="button" id="TTFTXTRevID" runat="server" value="..." /> <asp:Label ID="VTXTRevID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /> <asp:Label ID="VTXTBrID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPrdID" runat="server" /></td><td><tt:TTtext ID="TXTPrdID" runat="server" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="..." /> <asp:Label ID="VTXTPrdID" runat="server" /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td><asp:Label ID="LVLBExtendAmt" runat="server" /></td><td><asp:TextBox ID="VLBExtendAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBTenureDays" runat="server" /></td><td><asp:TextBox ID="VLBTenureDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBIntVarRate" runat="server" /></td><td><asp:TextBox ID="VLBIntVarRate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBExtendedDays" runat="server" /></td><td><asp:TextBox ID="VLBExtendedDays" runat="server" /> <asp:Label ID="VVLBExtendedDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBAcctName" runat="server" /></td><td><asp:TextBox ID="VLBAcctName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBRevDays" runat="server" /></td><td><asp:TextBox ID="VLBRevDays" runat="server" /> <asp:Label ID="VVLBRevDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBLnAmt" runat="server" /></td><td><asp:TextBox ID="VLBLnAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBRevIntVariance" runat="server" /></td><td><asp:TextBox ID="VLBRevIntVariance" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBEFI" runat="server" /></td><td><asp:TextBox ID="VLBEFI" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBRevIntVarRate" runat="server" /></td><td><asp:TextBox ID="VLBRevIntVarRate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LMULRemarks" runat="server" /></td><td><asp:TextBox ID="MULRemarks" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LVLBTenureMonths" runat="server" /></td><td><asp:TextBox ID="VLBTenureMonths" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBTotOS" runat="server" /></td><td><asp:TextBox ID="VLBTotOS" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBRevMonths" runat="server" /></td><td><asp:TextBox ID="VLBRevMonths" runat="server" /> <asp:Label ID="VVLBRevMonths" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBExtendedMonths" runat="server" /></td><td><asp:TextBox ID="VLBExtendedMonths" runat="server" /> <asp:Label ID="VVLBExtendedMonths" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBOpeningDt" runat="server" /></td><td><asp:TextBox ID="VLBOpeningDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBRevDate" runat="server" /></td><td><asp:TextBox ID="VLBRevDate" runat="server" /> <asp:Label ID="VVLBRevDate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBRevLnAmt" runat="server" /></td><td><asp:TextBox ID="VLBRevLnAmt" runat="server" /> <asp:Label ID="VVLBRevLnAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPurPose" runat="server" /></td><td><asp:TextBox ID="VLBPurPose" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBExpiryDt" runat="server" /></td><td><asp:TextBox ID="VLBExpiryDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPrinRepayamt" runat="server" /></td><td><asp:TextBox ID="VLBPrinRepayamt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBFirstmonInstAmt" runat="server" /></td><td><asp:TextBox ID="VLBFirstmonInstAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LBTNRepayCalc" runat="server" /></td><td><input type="button" id="BTNRepayCalc" runat="server" value="RepayCalc" /></td></tr>
<tr><td><asp:Label ID="LVLBIntVariance" runat="server" /></td><td><asp:TextBox ID="VLBIntVariance" runat="server" /></td></tr>
<tr><td><asp:Label ID="LBTNRepSch" runat="server" /></td><td><input type="button" id="BTNRepSch" runat="server" value="RepSch" /></td></tr>
<tr><td><asp:Label ID="LVLBRestMonInstAmt" runat="server" /></td><td><asp:TextBox ID="VLBRestMonInstAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LBTNRateofInterest" runat="server" /></td><td><input type="button" id="BTNRateofInterest" runat="server" value="RateofInterest" /></td></tr>
<tr><td><asp:Label ID="LVLBRevExpDate" runat="server" /></td><td><asp:TextBox ID="VLBRevExpDate" runat="server" /></td></tr>
</table></div>
<div>
<input type="button" id="btnGetIt" runat="server" value="GetIt" />
<asp:Xml ID="Xml1" runat="server" />
<asp:Xml ID="Xml2" runat="server" />
<asp:Label ID="msgvalue" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" value="GHUHidden" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnDynTlBrChange" runat="server" />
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
<input type="hidden" id="HDNRepaySch" runat="server" />
<input type="hidden" id="HDNRepaymentCalc" runat="server" />
<asp:Label ID="VHDNEffDate" runat="server" />
<input type="hidden" id="HDNEffDate" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="button" id="btnChildMnu" runat="server" value="ChildMnu" />
<input type="button" id="BtnParent" runat="server" value="Parent" />
<input type="button" id="BtnClose" runat="server" value="Close" />
<input type="button" id="BtnHome" runat="server" value="Home" />
<input type="button" id="BtnLogout" runat="server" value="Logout" />
<input type="button" id="BtnExit" runat="server" value="Exit" />
<input type="button" id="BtnHelp" runat="server" value="Help" />
<input type="hidden" id="HDNPreviousRevisedDate" runat="server" />
<input type="hidden" id="HDNIntParam" runat="server" />
<input type="hidden" id="HDNRepayTemp" runat="server" />
<input type="hidden" id="HDNROI" runat="server" />
<input type="hidden" id="HDNBusnsDate" runat="server" />
<asp:Label ID="LTXTPGCaption" runat="server" />
<asp:Label ID="LTXTGN_RepaymentInformation" runat="server" />
<asp:Label ID="LTXTGN_InterestInformation" runat="server" />
<asp:Label ID="LTXTGN_RemarkInformation" runat="server" />
<input type="button" id="btnHidden" runat="server" value="Hidden" />
</div>
</form>
</body>
</html>
