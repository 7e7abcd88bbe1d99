<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_AcctSchDetl_Add" %>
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
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /> <asp:Label ID="VTXTBrID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPrdID" runat="server" /></td><td><tt:TTtext ID="TXTPrdID" runat="server" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="..." /> <asp:Label ID="VTXTPrdID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTRevID" runat="server" /></td><td><tt:TTtext ID="TXTRevID" runat="server" /> <asp:TextBox ID="DTXTRevID" runat="server" /> <input type="button" id="TTFTXTRevID" runat="server" value="..." /> <asp:Label ID="VTXTRevID" runat="server" /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td><asp:Label ID="LCBOPurPose" runat="server" /></td><td><asp:DropDownList ID="CBOPurPose" runat="server" /> <asp:Label ID="VCBOPurPose" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOTenureOptn" runat="server" /></td><td><asp:DropDownList ID="CBOTenureOptn" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCHKEmiRevision" runat="server" /></td><td><asp:CheckBox ID="CHKEmiRevision" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOReOptn" runat="server" /></td><td><asp:DropDownList ID="CBOReOptn" runat="server" /> <asp:Label ID="VCBOReOptn" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLRevEMi" runat="server" /></td><td><asp:TextBox ID="LBLRevEMi" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBORevType" runat="server" /></td><td><asp:DropDownList ID="CBORevType" runat="server" /> <asp:Label ID="VCBORevType" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLPrdName" runat="server" /></td><td><asp:TextBox ID="LBLPrdName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLAcctName" runat="server" /></td><td><asp:TextBox ID="LBLAcctName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLScheme" runat="server" /></td><td><asp:TextBox ID="LBLScheme" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTEmiAmt" runat="server" /></td><td><asp:TextBox ID="TXTEmiAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLRevTenure" runat="server" /></td><td><asp:TextBox ID="LBLRevTenure" runat="server" /> <asp:Label ID="VLBLRevTenure" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLIntVariance" runat="server" /></td><td><asp:TextBox ID="LBLIntVariance" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLIntVarRate" runat="server" /></td><td><asp:TextBox ID="LBLIntVarRate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLCurROI" runat="server" /></td><td><asp:TextBox ID="LBLCurROI" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOConPrepay" runat="server" /></td><td><asp:DropDownList ID="CBOConPrepay" runat="server" AutoPostBack="true" /> <asp:Label ID="VCBOConPrepay" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLRevLnAmt" runat="server" /></td><td><asp:TextBox ID="LBLRevLnAmt" runat="server" /> <asp:Label ID="VLBLRevLnAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLTmpRevMon" runat="server" /></td><td><asp:TextBox ID="LBLTmpRevMon" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBORevIntVariance" runat="server" /></td><td><asp:DropDownList ID="CBORevIntVariance" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNRevIntVarRate" runat="server" /></td><td><tt:TTtext ID="TTNRevIntVarRate" runat="server" AutoPostBack="true" /></td></tr>
<tr><td><asp:Label ID="LLBLProROI" runat="server" /></td><td><asp:TextBox ID="LBLProROI" runat="server" /> <asp:Label ID="VLBLProROI" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLCurTenure" runat="server" /></td><td><asp:TextBox ID="LBLCurTenure" runat="server" /></td></tr>
<tr><td></td><td><asp:DropDownList ID="CBOconEMI" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTRevEMI" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLEFI" runat="server" /></td><td><asp:TextBox ID="LBLEFI" runat="server" /> <asp:Label ID="VLBLEFI" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLEmidt" runat="server" /></td><td><asp:TextBox ID="LBLEmidt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLExpiryDt" runat="server" /></td><td><asp:TextBox ID="LBLExpiryDt" runat="server" /> <asp:Label ID="VLBLExpiryDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLFirstmonInstAmt" runat="server" /></td><td><asp:TextBox ID="LBLFirstmonInstAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLLnAmt" runat="server" /></td><td><asp:TextBox ID="LBLLnAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLOpeningDt" runat="server" /></td><td><asp:TextBox ID="LBLOpeningDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLPrinRepayamt" runat="server" /></td><td><asp:TextBox ID="LBLPrinRepayamt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLRestMonInstAmt" runat="server" /></td><td><asp:TextBox ID="LBLRestMonInstAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLRevExpDate" runat="server" /></td><td><asp:TextBox ID="LBLRevExpDate" runat="server" /> <asp:Label ID="VLBLRevExpDate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLTenureDays" runat="server" /></td><td><asp:TextBox ID="LBLTenureDays" runat="server" /> <asp:Label ID="VLBLTenureDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLTenureMonths" runat="server" /></td><td><asp:TextBox ID="LBLTenureMonths" runat="server" /> <asp:Label ID="VLBLTenureMonths" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLTmpRevDays" runat="server" /></td><td><asp:TextBox ID="LBLTmpRevDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLTotOS" runat="server" /></td><td><asp:TextBox ID="LBLTotOS" runat="server" /></td></tr>
<tr><td><asp:Label ID="LMULRemarks" runat="server" /></td><td><asp:TextBox ID="MULRemarks" runat="server" TextMode="MultiLine" /> <asp:Label ID="VMULRemarks" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDRevDate_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDRevDate" runat="server" /> <asp:Label ID="VTTDRevDate_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNExtendAmt" runat="server" /></td><td><tt:TTtext ID="TTNExtendAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNExtendedDays" runat="server" /></td><td><tt:TTtext ID="TTNExtendedDays" runat="server" /> <asp:Label ID="VTTNExtendedDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNExtendedMonths" runat="server" /></td><td><tt:TTtext ID="TTNExtendedMonths" runat="server" /> <asp:Label ID="VTTNExtendedMonths" runat="server" /></td></tr>
<tr><td><asp:Label ID="LBTNRateofInterest" runat="server" /></td><td><input type="button" id="BTNRateofInterest" runat="server" value="RateofInterest" /></td></tr>
<tr><td><asp:Label ID="LBTNRepayCalc" runat="server" /></td><td><input type="button" id="BTNRepayCalc" runat="server" value="RepayCalc" /></td></tr>
<tr><td><asp:Label ID="LBTNRepSch" runat="server" /></td><td><input type="button" id="BTNRepSch" runat="server" value="RepSch" /></td></tr>
<tr><td><asp:Label ID="LLBLAdvPrin" runat="server" /></td><td><asp:TextBox ID="LBLAdvPrin" runat="server" /></td></tr>
</table></div>
<div>
<input type="hidden" id="HDN_HDU_PK_ID" runat="server" />
<input type="hidden" id="HDNDynTlBrChange" runat="server" />
<input type="hidden" id="HDN_URL" runat="server" />
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="hidden" id="HDNBusnsDate" runat="server" />
<input type="hidden" id="HDNEffDate" runat="server" />
<input type="hidden" id="HDNIntParam" runat="server" />
<input type="hidden" id="HDNLstDmdDt" runat="server" />
<input type="hidden" id="HDNNxtDmdDt" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNPreviousRevisedDate" runat="server" />
<input type="hidden" id="HDNRepaymentCalc" runat="server" />
<input type="hidden" id="HDNRepaySch" runat="server" />
<input type="hidden" id="HDNAdvColln" runat="server" />
<input type="hidden" id="HDNRate" runat="server" />
<input type="hidden" id="HDNEMI" runat="server" />
<input type="hidden" id="HDNRepayTemp" runat="server" />
<input type="hidden" id="HDNRevDays" runat="server" />
<input type="hidden" id="HDNRevMonths" runat="server" />
<input type="hidden" id="HDNROI" runat="server" />
<input type="hidden" id="HDNSplRate" runat="server" />
<asp:Label ID="LTXTGN_RepaymentInformation" runat="server" />
<asp:Label ID="LTXTGN_RemarkInformation" runat="server" />
<input type="button" id="btnHidden" runat="server" value="Hidden" />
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
<input type="hidden" id="HDNPrinDue" runat="server" />
<asp:Label ID="LTXTPGCaption" runat="server" />
<asp:Label ID="LTXTGN_CustomerInformation" runat="server" />
<asp:Label ID="Label1" runat="server" />
<asp:Label ID="Label2" runat="server" />
<asp:Label ID="Label3" runat="server" />
<asp:Label ID="Label4" runat="server" />
<asp:Label ID="LBLPurDesc" runat="server" />
<asp:Label ID="LREVEMI" runat="server" />
</div>
</form>
</body>
</html>
