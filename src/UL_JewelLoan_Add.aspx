<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_JewelLoan_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head>
    <title>Jewel Loan</title>
    <script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body onload="OnPageLoad()">
<form id="Form1" method="post" runat="server">
<table width="100%">
    <tr><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td><td><asp:Label ID="LBLCmpName" runat="server" /></td></tr>
    <tr><td id="tdMenuPath" runat="server" colspan="3"></td><td><asp:Label ID="LTXTPGCaption" runat="server" /></td></tr>
</table>
<div id="toolbar"></div>
<div><input type="button" id="BtnParent" runat="server" value="BtnParent" /> <input type="button" id="BtnClose" runat="server" value="BtnClose" /> <input type="button" id="BtnHome" runat="server" value="BtnHome" /> <input type="button" id="BtnLogout" runat="server" value="BtnLogout" /> <input type="button" id="BtnExit" runat="server" value="BtnExit" /> <input type="button" id="BtnHelp" runat="server" value="BtnHelp" /> <input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="btnGetIt" /> <input type="button" id="btnChildMnu" runat="server" value="btnChildMnu" /></div>
<div><asp:Xml ID="Xml1" runat="server" /> <asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/UL_ChildMenu.xslt" /></div>
<div id="divKeyF" runat="server">
    <table>
        <tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" ReadOnly="true" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /> <asp:Label ID="VTXTBrID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLPrdID" runat="server" /></td><td><asp:TextBox ID="LBLPrdID" runat="server" /> <asp:TextBox ID="DLBLPrdID" runat="server" ReadOnly="true" /></td></tr>
        <tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <asp:TextBox ID="DTXTAcctID" runat="server" ReadOnly="true" /> <input type="button" id="TTFTXTAcctID" runat="server" value="..." /> <asp:Label ID="VTXTAcctID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTNewAccountID" runat="server" /></td><td><tt:TTtext ID="TXTNewAccountID" runat="server" /> <input type="button" id="TTFTXTNewAccountID" runat="server" value="..." /></td></tr>
    </table>
</div>
<div id="divDet" runat="server">
    <table>
        <tr><td><asp:Label ID="LLBLAppraiserFee" runat="server" /></td><td><asp:TextBox ID="LBLAppraiserFee" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLDefaulterList" runat="server" /></td><td><asp:TextBox ID="LBLDefaulterList" runat="server" /> <input type="button" id="TTFLBLDefaulterList" runat="server" value="..." /></td></tr>
        <tr><td><asp:Label ID="LLBLExpiryDt" runat="server" /></td><td><asp:TextBox ID="LBLExpiryDt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLMemFatHusLName" runat="server" /></td><td><asp:TextBox ID="LBLMemFatHusLName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLMemId" runat="server" /></td><td><asp:TextBox ID="LBLMemId" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLMemLName" runat="server" /></td><td><asp:TextBox ID="LBLMemLName" runat="server" /> <asp:Label ID="VLBLMemLName" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLSurType" runat="server" /></td><td><asp:TextBox ID="LBLSurType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLTotEligibleAmt" runat="server" /></td><td><asp:TextBox ID="LBLTotEligibleAmt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLTotJLValue" runat="server" /></td><td><asp:TextBox ID="LBLTotJLValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLTotNetWt" runat="server" /></td><td><asp:TextBox ID="LBLTotNetWt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LMULRemarks" runat="server" /></td><td><asp:TextBox ID="MULRemarks" runat="server" TextMode="MultiLine" /></td></tr>
        <tr><td><asp:Label ID="LTTCLnAmt" runat="server" /></td><td><tt:TTtext ID="TTCLnAmt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTCSanctionAmt" runat="server" /></td><td><tt:TTtext ID="TTCSanctionAmt" runat="server" /> <asp:Label ID="VTTCSanctionAmt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDOpeningDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDOpeningDt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDSanctionDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDSanctionDt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNIntVarRate" runat="server" /></td><td><tt:TTtext ID="TTNIntVarRate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNTenureMonths" runat="server" /></td><td><tt:TTtext ID="TTNTenureMonths" runat="server" /> <asp:Label ID="VTTNTenureMonths" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNTotGrWt" runat="server" /></td><td><tt:TTtext ID="TTNTotGrWt" runat="server" /> <asp:Label ID="VTTNTotGrWt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNTotIgnoreWt" runat="server" /></td><td><tt:TTtext ID="TTNTotIgnoreWt" runat="server" /> <asp:Label ID="VTTNTotIgnoreWt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTAlterAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAlterAcctID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTCusBrID" runat="server" /></td><td><tt:TTtext ID="TXTCusBrID" runat="server" /> <asp:TextBox ID="DTXTCusBrID" runat="server" ReadOnly="true" /> <input type="button" id="TTFTXTCusBrID" runat="server" value="..." /> <asp:Label ID="VTXTCusBrID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTCusID" runat="server" /></td><td><tt:TTtext ID="TXTCusID" runat="server" /> <asp:TextBox ID="DTXTCusID" runat="server" ReadOnly="true" /> <input type="button" id="TTFTXTCusID" runat="server" value="..." /> <asp:Label ID="VTXTCusID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTPurpofLn" runat="server" /></td><td><tt:TTtext ID="TXTPurpofLn" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTSectorCode" runat="server" /></td><td><tt:TTtext ID="TXTSectorCode" runat="server" /> <asp:TextBox ID="DTXTSectorCode" runat="server" ReadOnly="true" /> <input type="button" id="TTFTXTSectorCode" runat="server" value="..." /> <asp:Label ID="VTXTSectorCode" runat="server" /></td></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_CustomerInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_JewelInformation" runat="server" /></th></tr>
        <tr><td>msgvalue</td><td><asp:Label ID="msgvalue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBTNAddress" runat="server" /></td><td><input type="button" id="BTNAddress" runat="server" value="BTNAddress" /> <asp:Label ID="VBTNAddress" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBTNInterestParameter" runat="server" /></td><td><input type="button" id="BTNInterestParameter" runat="server" value="BTNInterestParameter" /></td></tr>
        <tr><td><asp:Label ID="LBTNInterestRate" runat="server" /></td><td><input type="button" id="BTNInterestRate" runat="server" value="BTNInterestRate" /></td></tr>
        <tr><td><asp:Label ID="LCBOCyID" runat="server" /></td><td><asp:DropDownList ID="CBOCyID" runat="server" /> <asp:Label ID="VCBOCyID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOIntVariance" runat="server" /></td><td><asp:DropDownList ID="CBOIntVariance" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOJLOptionChg" runat="server" /></td><td><asp:DropDownList ID="CBOJLOptionChg" runat="server" /> <asp:Label ID="VCBOJLOptionChg" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOSplRateID" runat="server" /></td><td><asp:DropDownList ID="CBOSplRateID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKAcctLevelAdd" runat="server" /></td><td><asp:CheckBox ID="CHKAcctLevelAdd" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKWhetherRepatriate" runat="server" /></td><td><asp:CheckBox ID="CHKWhetherRepatriate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCKLChargeId" runat="server" /></td><td><asp:CheckBoxList ID="CKLChargeId" runat="server" RepeatDirection="Horizontal" /></td></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_JewelConsolitatedInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_LoanInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_AccountInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_InterestInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_RemarkInformation" runat="server" /></th></tr>
    </table>
    <table id="JLDetlGrid">
        <tr><td><asp:Label ID="LCBOJewelType" runat="server" /></td><td><asp:DropDownList ID="CBOJewelType" runat="server" /> <asp:Label ID="VCBOJewelType" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LMULPartiOfJewels" runat="server" /></td><td><asp:TextBox ID="MULPartiOfJewels" runat="server" TextMode="MultiLine" /></td></tr>
        <tr><td><asp:Label ID="LTTNNoOfItems" runat="server" /></td><td><tt:TTtext ID="TTNNoOfItems" runat="server" /> <asp:Label ID="VTTNNoOfItems" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNGrWt" runat="server" /></td><td><tt:TTtext ID="TTNGrWt" runat="server" /> <asp:Label ID="VTTNGrWt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTNIgnoreWt" runat="server" /></td><td><tt:TTtext ID="TTNIgnoreWt" runat="server" /> <asp:Label ID="VTTNIgnoreWt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLNetWt" runat="server" /></td><td><asp:TextBox ID="LBLNetWt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLJLValue" runat="server" /></td><td><asp:TextBox ID="LBLJLValue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LLBLEligibleAmt" runat="server" /></td><td><asp:TextBox ID="LBLEligibleAmt" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNColl_ID" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNSeqNo" runat="server" /></td></tr>
    </table>
    <div><input type="button" id="btnAddToGRDJLDetlGrid" runat="server" value="btnAddToGRDJLDetlGrid" /> <asp:Label ID="VGRDJLDetlGrid" runat="server" /></div>
    <div><gr:Grid ID="GRDJLDetlGrid" runat="server" /></div>
</div>
<table width="100%"><tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr></table>
<input type="hidden" id="HDNAcctCharge" runat="server" />
<input type="hidden" id="HDNAddressHdn" runat="server" />
<input type="hidden" id="HDNAddressRdOnly" runat="server" />
<input type="hidden" id="HDNAppliedAmt" runat="server" />
<input type="hidden" id="HDNBrID_FK" runat="server" />
<input type="hidden" id="HDNBusnsDate" runat="server" />
<input type="hidden" id="HDNCusID_FK" runat="server" />
<input type="hidden" id="HDNIgnorePer" runat="server" />
<input type="hidden" id="HDNInitial" runat="server" />
<input type="hidden" id="HDNIntParam" runat="server" />
<input type="hidden" id="HDNIntVarTemp" runat="server" />
<input type="hidden" id="HDNIntVarTmp" runat="server" />
<input type="hidden" id="HDNJLMrktRate" runat="server" />
<input type="hidden" id="HDNMemFatHusFName" runat="server" />
<input type="hidden" id="HDNMemFatHusMName" runat="server" />
<input type="hidden" id="HDNMemFName" runat="server" />
<input type="hidden" id="HDNMemMName" runat="server" />
<input type="hidden" id="HDNMnuID" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNParam" runat="server" />
<input type="hidden" id="HDNParamValue" runat="server" />
<input type="hidden" id="HDNPrdID_FK" runat="server" />
<input type="hidden" id="HDNProcessingDt" runat="server" />
<input type="hidden" id="HDNROI" runat="server" />
<input type="hidden" id="HDNScrMVal" runat="server" />
<input type="hidden" id="HDNTag" runat="server" />
<input type="hidden" id="HDNTenureDays" runat="server" />
<input type="hidden" id="HDNTenureYears" runat="server" />
<input type="hidden" id="HDNTitle" runat="server" />
<input type="hidden" id="HDNTotNoOfJLItems" runat="server" />
<input type="hidden" id="HDNValueDt" runat="server" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="hidden" id="ToolTxt" runat="server" />
<input type="hidden" id="PrevToolTxt" runat="server" />
<input type="hidden" id="HdnErrMsgTxt" runat="server" />
<input type="hidden" id="HdnMenuID" runat="server" />
<input type="hidden" id="HdnScreenID" runat="server" />
<input type="hidden" id="Hdnxml" runat="server" />
<input type="hidden" id="hdndt" runat="server" />
<input type="hidden" id="HdnStrTag" runat="server" />
<input type="hidden" id="HDN_HDU_PK_ID" runat="server" />
<input type="hidden" id="HdnDynTlBrChange" runat="server" />
<input type="hidden" id="HDN_URL" runat="server" />
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" style="display:none" />
<input type="button" id="btnHdnErrMsg" runat="server" style="display:none" />
<input type="button" id="btnToolHidden" runat="server" style="display:none" />
<input type="button" id="btnHidden" runat="server" style="display:none" />
<table>
        <tr><td>VHDNAddressHdn</td><td><asp:Label ID="VHDNAddressHdn" runat="server" /></td></tr>
        <tr><td>VHDNTenureDays</td><td><asp:Label ID="VHDNTenureDays" runat="server" /></td></tr>
        <tr><td>VHDNTenureYears</td><td><asp:Label ID="VHDNTenureYears" runat="server" /></td></tr>
        <tr><td>VTTDOpeningDt_TEXT</td><td><asp:Label ID="VTTDOpeningDt_TEXT" runat="server" /></td></tr>
        <tr><td>VTTDSanctionDt_TEXT</td><td><asp:Label ID="VTTDSanctionDt_TEXT" runat="server" /></td></tr>
        <tr><td>sbProcess</td><td><asp:Label ID="sbProcess" runat="server" /></td></tr>
</table>
</form>
</body>
</html>
