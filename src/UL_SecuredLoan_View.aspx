<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_SecuredLoan_View" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>SecuredLoan_View</title>
<script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body>
<form id="Form1" method="post" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div><asp:Label ID="LBLCmpName" runat="server" /> <asp:Label ID="LTXTPGCaption" runat="server" /> <input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Logout" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /> <input type="button" id="btnChildMnu" runat="server" value="Menu" /> <input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<div id="toolbar"></div>
<asp:Xml ID="Xml1" runat="server" />
<asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/UL_ChildMenu.xslt" />
<div id="divKeyF" runat="server"><table>
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLPrdID" runat="server" /></td><td><asp:TextBox ID="LBLPrdID" runat="server" /> <asp:TextBox ID="DLBLPrdID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <asp:TextBox ID="DTXTAcctID" runat="server" /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td><asp:Label ID="LVLBEmpDgnCd" runat="server" /></td><td><asp:TextBox ID="DVLBEmpDgnCd" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBSanctionBy" runat="server" /></td><td><asp:TextBox ID="DVLBSanctionBy" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBSectorCode" runat="server" /></td><td><asp:TextBox ID="DVLBSectorCode" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="msgvalue" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="sbProcess" runat="server" /></td></tr>
<tr><td><asp:Label ID="LBTNADDRESS" runat="server" /></td><td><input type="button" id="BTNADDRESS" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LBTNInterestParameter" runat="server" /></td><td><input type="button" id="BTNInterestParameter" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LBTNInterestRate" runat="server" /></td><td><input type="button" id="BTNInterestRate" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LBTNRepaymentCalc" runat="server" /></td><td><input type="button" id="BTNRepaymentCalc" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LBTNRepaymentSch" runat="server" /></td><td><input type="button" id="BTNRepaymentSch" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LCBOIntVariance" runat="server" /></td><td><asp:DropDownList ID="CBOIntVariance" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOSanctnAuth" runat="server" /></td><td><asp:DropDownList ID="CBOSanctnAuth" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOSplRateID" runat="server" /></td><td><asp:DropDownList ID="CBOSplRateID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCHKAcctLevelAdd" runat="server" /></td><td><asp:CheckBox ID="CHKAcctLevelAdd" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCHKWhetherRepatriate" runat="server" /></td><td><asp:CheckBox ID="CHKWhetherRepatriate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCKLChargeId" runat="server" /></td><td><asp:CheckBoxList ID="CKLChargeId" runat="server" RepeatDirection="Horizontal" /></td></tr>
<tr><td><asp:Label ID="LVLBAppRegNo" runat="server" /></td><td><asp:TextBox ID="DVLBAppRegNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBCusBrID" runat="server" /></td><td><asp:TextBox ID="DVLBCusBrID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBCusID" runat="server" /></td><td><asp:TextBox ID="DVLBCusID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LMULRemarks" runat="server" /></td><td><asp:TextBox ID="MULRemarks" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTAcctID" runat="server" value="..." /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTBrID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTLSONO" runat="server" /></td><td><tt:TTtext ID="TXTLSONO" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VBTNADDRESS" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBAlterAcctID" runat="server" /></td><td><asp:TextBox ID="VLBAlterAcctID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBAppliedAmt" runat="server" /></td><td><asp:TextBox ID="VLBAppliedAmt" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="VLBAppRegNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBBalanceDays" runat="server" /></td><td><asp:TextBox ID="VLBBalanceDays" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="VLBCusBrID" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="VLBCusID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBCyID" runat="server" /></td><td><asp:TextBox ID="VLBCyID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBDOB" runat="server" /></td><td><asp:TextBox ID="VLBDOB" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="VLBEmpDgnCd" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBExpiryDt" runat="server" /></td><td><asp:TextBox ID="VLBExpiryDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBFirstMonInst" runat="server" /></td><td><asp:TextBox ID="VLBFirstMonInst" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBInstallmentAmount" runat="server" /></td><td><asp:TextBox ID="VLBInstallmentAmount" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBIntVarRate" runat="server" /></td><td><asp:TextBox ID="VLBIntVarRate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBLnAmt" runat="server" /></td><td><asp:TextBox ID="VLBLnAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBMemFatHusLName" runat="server" /></td><td><asp:TextBox ID="VLBMemFatHusLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBMemId" runat="server" /></td><td><asp:TextBox ID="VLBMemId" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBMemLName" runat="server" /></td><td><asp:TextBox ID="VLBMemLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBMoratoriumMonth" runat="server" /></td><td><asp:TextBox ID="VLBMoratoriumMonth" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBOpeningDt" runat="server" /></td><td><asp:TextBox ID="VLBOpeningDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBPurpofLn" runat="server" /></td><td><asp:TextBox ID="VLBPurpofLn" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBRepayStDt" runat="server" /></td><td><asp:TextBox ID="VLBRepayStDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBRestMonthInst" runat="server" /></td><td><asp:TextBox ID="VLBRestMonthInst" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBSanctionAmt" runat="server" /></td><td><asp:TextBox ID="VLBSanctionAmt" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="VLBSanctionBy" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBSanctionDt" runat="server" /></td><td><asp:TextBox ID="VLBSanctionDt" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="VLBSectorCode" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBSurType" runat="server" /></td><td><asp:TextBox ID="VLBSurType" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBTenureDays" runat="server" /></td><td><asp:TextBox ID="VLBTenureDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBTenureMonths" runat="server" /></td><td><asp:TextBox ID="VLBTenureMonths" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBTotEligibleAmt" runat="server" /></td><td><asp:TextBox ID="VLBTotEligibleAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LVLBValueDt" runat="server" /></td><td><asp:TextBox ID="VLBValueDt" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTAcctID" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTBrID" runat="server" /></td></tr>
</table>
<div><asp:Label ID="LTXTGN_CustomerInformation" runat="server" /> <asp:Label ID="LTXTGN_LoanInformation" runat="server" /> <asp:Label ID="LTXTGN_AccountInformation" runat="server" /> <asp:Label ID="LTXTGN_InterestInformation" runat="server" /> <asp:Label ID="LTXTGN_RepaymentInformation" runat="server" /> <asp:Label ID="LTXTGN_RemarkInformation" runat="server" /></div>
</div>
<table><tr><td id="sbOprTag" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td></tr></table>
<div style="display:none">
<input type="hidden" id="HDNAcctCharge" runat="server" />
<input type="hidden" id="HDNAddressHdn" runat="server" />
<input type="hidden" id="HDNAddressRdOnly" runat="server" />
<input type="hidden" id="HDNBrID_FK" runat="server" />
<input type="hidden" id="HDNCusID_FK" runat="server" />
<input type="hidden" id="HDNDefaulterList" runat="server" />
<input type="hidden" id="HDNGroupID" runat="server" />
<input type="hidden" id="HDNHdnRepaySch" runat="server" />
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
<input type="hidden" id="HDNProcessingDt" runat="server" />
<input type="hidden" id="HDNRepayTemp" runat="server" />
<input type="hidden" id="HDNROI" runat="server" />
<input type="hidden" id="HDNScrMVal" runat="server" />
<input type="hidden" id="HDNTag" runat="server" />
<input type="hidden" id="HDNTenureYears" runat="server" />
<input type="hidden" id="HDNTitle" runat="server" />
<input type="button" id="btnGHUHidden" runat="server" value="..." style="display:none" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnHdnErrMsg" runat="server" value="..." style="display:none" />
<input type="button" id="btnToolHidden" runat="server" value="..." style="display:none" />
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
<input type="button" id="btnHidden" runat="server" value="..." style="display:none" />
</div>
</form>
</body>
</html>
