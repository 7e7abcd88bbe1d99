<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_JewelLoan_View" %>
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
    </table>
</div>
<div id="divDet" runat="server">
    <table>
        <tr><td><asp:Label ID="LMULRemarks" runat="server" /></td><td><asp:TextBox ID="MULRemarks" runat="server" TextMode="MultiLine" /></td></tr>
        <tr><td>msgvalue</td><td><asp:Label ID="msgvalue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBTNAddress" runat="server" /></td><td><input type="button" id="BTNAddress" runat="server" value="BTNAddress" /> <asp:Label ID="VBTNAddress" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBTNInterestParameter" runat="server" /></td><td><input type="button" id="BTNInterestParameter" runat="server" value="BTNInterestParameter" /></td></tr>
        <tr><td><asp:Label ID="LBTNInterestRate" runat="server" /></td><td><input type="button" id="BTNInterestRate" runat="server" value="BTNInterestRate" /></td></tr>
        <tr><td><asp:Label ID="LCBOIntVariance" runat="server" /></td><td><asp:DropDownList ID="CBOIntVariance" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOJLOptionChg" runat="server" /></td><td><asp:DropDownList ID="CBOJLOptionChg" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCBOSplRateID" runat="server" /></td><td><asp:DropDownList ID="CBOSplRateID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKAcctLevelAdd" runat="server" /></td><td><asp:CheckBox ID="CHKAcctLevelAdd" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCHKWhetherRepatriate" runat="server" /></td><td><asp:CheckBox ID="CHKWhetherRepatriate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LCKLChargeId" runat="server" /></td><td><asp:CheckBoxList ID="CKLChargeId" runat="server" RepeatDirection="Horizontal" /></td></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_CustomerInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_LoanInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_JewelInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_JewelConsolitatedInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_AccountInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_InterestInformation" runat="server" /></th></tr>
        <tr><th colspan="2"><asp:Label ID="LTXTGN_RemarkInformation" runat="server" /></th></tr>
    </table>
    <table id="JLDetlGrid">
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNJewelType" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNPartiOfJewels" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNNoOfItems" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNGrWt" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNIgnoreWt" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNNetWt" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNJLValue" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNEligibleAmt" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNColl_ID" runat="server" /></td></tr>
        <tr style="display:none"><td></td><td><input type="hidden" id="HDNSeqNo" runat="server" /></td></tr>
    </table>
    <div><input type="button" id="btnAddToGRDJLDetlGrid" runat="server" value="btnAddToGRDJLDetlGrid" /> <asp:Label ID="VGRDJLDetlGrid" runat="server" /></div>
    <div><gr:Grid ID="GRDJLDetlGrid" runat="server" /></div>
</div>
<table width="100%"><tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr></table>
<input type="hidden" id="Hdnxml" runat="server" />
<input type="hidden" id="HDNAddressHdn" runat="server" />
<input type="hidden" id="HDNAddressRdOnly" runat="server" />
<input type="hidden" id="HDNAppliedAmt" runat="server" />
<input type="hidden" id="HDNBrID_FK" runat="server" />
<input type="hidden" id="HDNCusID_FK" runat="server" />
<input type="hidden" id="HDNDefaulterList" runat="server" />
<input type="hidden" id="HDNInitial" runat="server" />
<input type="hidden" id="HDNIntParam" runat="server" />
<input type="hidden" id="HDNMemFatHusFName" runat="server" />
<input type="hidden" id="HDNMemFatHusMName" runat="server" />
<input type="hidden" id="HDNMemFName" runat="server" />
<input type="hidden" id="HDNMemMName" runat="server" />
<input type="hidden" id="HDNMnuID" runat="server" />
<input type="hidden" id="HDNOprBrID" runat="server" />
<input type="hidden" id="HDNParam" runat="server" />
<input type="hidden" id="HDNParamValue" runat="server" />
<input type="hidden" id="HDNPrdID_FK" runat="server" />
<input type="hidden" id="HDNPRESAN_PK_ID" runat="server" />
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
<input type="hidden" id="hdndt" runat="server" />
<input type="hidden" id="HdnStrTag" runat="server" />
<input type="hidden" id="HDN_HDU_PK_ID" runat="server" />
<input type="hidden" id="HdnDynTlBrChange" runat="server" />
<input type="hidden" id="HDN_URL" runat="server" />
<input type="hidden" id="HDNDisableAll" runat="server" />
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<input type="hidden" id="HDNAcctCharge" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" style="display:none" />
<input type="button" id="btnHdnErrMsg" runat="server" style="display:none" />
<input type="button" id="btnToolHidden" runat="server" style="display:none" />
<input type="button" id="btnHidden" runat="server" style="display:none" />
<table>
        <tr><td></td><td><asp:Label ID="LVLBAlterAcctID" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBAppraiserFee" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBCusBrID" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBCusID" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBCyID" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBExpiryDt" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBIntVarRate" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBLnAmt" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBMemFatHusLName" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBMemId" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBMemLName" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBOpeningDt" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBPurpofLn" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBSanctionAmt" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBSanctionDt" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBSectorCode" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBSurType" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBTenureMonths" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBTotEligibleAmt" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBTotGrWt" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBTotIgnoreWt" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBTotJLValue" runat="server" /></td></tr>
        <tr><td></td><td><asp:Label ID="LVLBTotNetWt" runat="server" /></td></tr>
        <tr><td>sbProcess</td><td><asp:Label ID="sbProcess" runat="server" /></td></tr>
        <tr><td>DVLBCusBrID</td><td><asp:TextBox ID="DVLBCusBrID" runat="server" ReadOnly="true" /></td></tr>
        <tr><td>DVLBCusID</td><td><asp:TextBox ID="DVLBCusID" runat="server" ReadOnly="true" /></td></tr>
        <tr><td>DVLBSectorCode</td><td><asp:TextBox ID="DVLBSectorCode" runat="server" ReadOnly="true" /></td></tr>
        <tr><td>AlterAcctID</td><td><asp:TextBox ID="VLBAlterAcctID" runat="server" /></td></tr>
        <tr><td>AppraiserFee</td><td><asp:TextBox ID="VLBAppraiserFee" runat="server" /></td></tr>
        <tr><td>CusBrID</td><td><asp:TextBox ID="VLBCusBrID" runat="server" /></td></tr>
        <tr><td>CusID</td><td><asp:TextBox ID="VLBCusID" runat="server" /></td></tr>
        <tr><td>CyID</td><td><asp:TextBox ID="VLBCyID" runat="server" /></td></tr>
        <tr><td>ExpiryDt</td><td><asp:TextBox ID="VLBExpiryDt" runat="server" /></td></tr>
        <tr><td>IntVarRate</td><td><asp:TextBox ID="VLBIntVarRate" runat="server" /></td></tr>
        <tr><td>LnAmt</td><td><asp:TextBox ID="VLBLnAmt" runat="server" /></td></tr>
        <tr><td>MemFatHusLName</td><td><asp:TextBox ID="VLBMemFatHusLName" runat="server" /></td></tr>
        <tr><td>MemId</td><td><asp:TextBox ID="VLBMemId" runat="server" /></td></tr>
        <tr><td>MemLName</td><td><asp:TextBox ID="VLBMemLName" runat="server" /></td></tr>
        <tr><td>OpeningDt</td><td><asp:TextBox ID="VLBOpeningDt" runat="server" /></td></tr>
        <tr><td>PurpofLn</td><td><asp:TextBox ID="VLBPurpofLn" runat="server" /></td></tr>
        <tr><td>SanctionAmt</td><td><asp:TextBox ID="VLBSanctionAmt" runat="server" /></td></tr>
        <tr><td>SanctionDt</td><td><asp:TextBox ID="VLBSanctionDt" runat="server" /></td></tr>
        <tr><td>SectorCode</td><td><asp:TextBox ID="VLBSectorCode" runat="server" /></td></tr>
        <tr><td>SurType</td><td><asp:TextBox ID="VLBSurType" runat="server" /></td></tr>
        <tr><td>TenureMonths</td><td><asp:TextBox ID="VLBTenureMonths" runat="server" /></td></tr>
        <tr><td>TotEligibleAmt</td><td><asp:TextBox ID="VLBTotEligibleAmt" runat="server" /></td></tr>
        <tr><td>TotGrWt</td><td><asp:TextBox ID="VLBTotGrWt" runat="server" /></td></tr>
        <tr><td>TotIgnoreWt</td><td><asp:TextBox ID="VLBTotIgnoreWt" runat="server" /></td></tr>
        <tr><td>TotJLValue</td><td><asp:TextBox ID="VLBTotJLValue" runat="server" /></td></tr>
        <tr><td>TotNetWt</td><td><asp:TextBox ID="VLBTotNetWt" runat="server" /></td></tr>
</table>
</form>
</body>
</html>
