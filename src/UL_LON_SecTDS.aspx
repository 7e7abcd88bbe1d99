<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_LON_SecTDS" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>LON_SecTDS</title>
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
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><asp:TextBox ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLPrdID" runat="server" /></td><td><asp:TextBox ID="LBLPrdID" runat="server" /> <asp:TextBox ID="DLBLPrdID" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTPRDID" runat="server" Visible="false" /></td></tr>
<tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><asp:TextBox ID="DTXTAcctID" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTAcctid" runat="server" /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td></td><td><asp:Label ID="VTTDAOFSALEDT_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDAOFSALEDT_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDAOFSALEDT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="lttsfVALOFPROPERTY" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VttsfVALOFPROPERTY" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="ttsfVALOFPROPERTY" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VCBOFMULFINANCE" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOFMULFINANCE" runat="server" /></td><td><asp:DropDownList ID="CBOFMULFINANCE" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VCBOFRAUD" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOFRAUD" runat="server" /></td><td><asp:DropDownList ID="CBOFRAUD" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTDocType" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTNDocNum" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VCBOSanctnAuth" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTSecId" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTPropId" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTSecVal" runat="server" /></td></tr>
<tr><td><asp:Label ID="LMULRemarks" runat="server" /></td><td><asp:TextBox ID="MULRemarks" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LTTCAppliedAmt" runat="server" /></td><td><tt:TTtext ID="TTCAppliedAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTCLnAmt" runat="server" /></td><td><tt:TTtext ID="TTCLnAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTCSanctionAmt" runat="server" /></td><td><tt:TTtext ID="TTCSanctionAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTCTotEligibleAmt" runat="server" /></td><td><tt:TTtext ID="TTCTotEligibleAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDOpeningDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDOpeningDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDRepayStDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDRepayStDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDSanctionDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDSanctionDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDValueDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDValueDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDDODeedDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDODeedDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDDOMDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDOMDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDEcumFrmDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDEcumFrmDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDEcumToDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDEcumToDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDFurEcumFrmDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDFurEcumFrmDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDFurEcumToDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDFurEcumToDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDDOCDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDOCDt" runat="server" /></td></tr>
<tr><td></td><td><input type="button" id="TTFLBLDefaulterList" runat="server" value="..." /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTAcctID" runat="server" value="..." /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTAppRegNo" runat="server" value="..." /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTBrID" runat="server" value="..." /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTCusBrID" runat="server" value="..." /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTCusID" runat="server" value="..." /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTEmpDgnCd" runat="server" value="..." /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTSanctionBy" runat="server" value="..." /></td></tr>
<tr><td></td><td><input type="button" id="TTFTXTSectorCode" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTTNBalanceDays" runat="server" /></td><td><tt:TTtext ID="TTNBalanceDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNIntVarRate" runat="server" /></td><td><tt:TTtext ID="TTNIntVarRate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNMoratoriumMonth" runat="server" /></td><td><tt:TTtext ID="TTNMoratoriumMonth" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNTenureDays" runat="server" /></td><td><tt:TTtext ID="TTNTenureDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNTenureMonths" runat="server" /></td><td><tt:TTtext ID="TTNTenureMonths" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAlterAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAlterAcctID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAppRegNo" runat="server" /></td><td><tt:TTtext ID="TXTAppRegNo" runat="server" /> <asp:TextBox ID="DTXTAppRegNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTCusBrID" runat="server" /></td><td><tt:TTtext ID="TXTCusBrID" runat="server" /> <asp:TextBox ID="DTXTCusBrID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTCusID" runat="server" /></td><td><tt:TTtext ID="TXTCusID" runat="server" AutoPostBack="true" /> <asp:TextBox ID="DTXTCusID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTEmpDgnCd" runat="server" /></td><td><tt:TTtext ID="TXTEmpDgnCd" runat="server" /> <asp:TextBox ID="DTXTEmpDgnCd" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTLSONO" runat="server" /></td><td><tt:TTtext ID="TXTLSONO" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTSubReg" runat="server" /></td><td><tt:TTtext ID="TXTSubReg" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTTaluka" runat="server" /></td><td><tt:TTtext ID="TXTTaluka" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPincode" runat="server" /></td><td><tt:TTtext ID="TXTPincode" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTDistrict" runat="server" /></td><td><tt:TTtext ID="TXTDistrict" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTDocType" runat="server" /></td><td><tt:TTtext ID="TXTDocType" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNDocNum" runat="server" /></td><td><tt:TTtext ID="TTNDocNum" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPurpofLn" runat="server" /></td><td><tt:TTtext ID="TXTPurpofLn" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTSanctionBy" runat="server" /></td><td><tt:TTtext ID="TXTSanctionBy" runat="server" /> <asp:TextBox ID="DTXTSanctionBy" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTSectorCode" runat="server" /></td><td><tt:TTtext ID="TXTSectorCode" runat="server" /> <asp:TextBox ID="DTXTSectorCode" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTSecId" runat="server" /></td><td><tt:TTtext ID="TXTSecId" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPropId" runat="server" /></td><td><tt:TTtext ID="TXTPropId" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTSecVal" runat="server" /></td><td><tt:TTtext ID="TXTSecVal" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTCompanytype" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TxtLandline" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TxtMobile" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTEmail" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TxtFax" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TxtPAN" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TxtconstitutionPan" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TxtNature" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TxtStregno" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTSTELigile" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTSTEligiblePercentage" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTSTEligiblePercentageGov" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTTDSEligible" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTTDSSection" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTTDSRATE" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTGlCode" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTGlName" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTGlType" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXTThresholdLimit" runat="server" /></td></tr>
<tr><td></td><td><asp:TextBox ID="TXtLimitCrossed" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VHDNAddressHdn" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VLBLMemLName" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTCAppliedAmt" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTCLnAmt" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTCSanctionAmt" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTCTotEligibleAmt" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDOpeningDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDRepayStDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDSanctionDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDValueDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTNTenureDays" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTNTenureMonths" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTAcctID" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTBrID" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTCusBrID" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTCusID" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTEmpDgnCd" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTLSONO" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTSanctionBy" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTSectorCode" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTSubReg" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTPincode" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTDistrict" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTXTTaluka" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDDODeedDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDDOMDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDEcumFrmDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDEcumToDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDFurEcumFrmDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDFurEcumToDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDDOCDt_TEXT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VCBOMortBy" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTSFSFDDT_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTSFSFDDT_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTSFSFDDT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="lttsfplintamt" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="Vttsfplintamt" runat="server" /></td></tr>
<tr><td></td><td><tt:TTtext ID="ttsfplintamt" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VCBOFSARFAESIINITD" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOFSARFAESIINITD" runat="server" /></td><td><asp:DropDownList ID="CBOFSARFAESIINITD" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDAOFPOSSIONDT_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDAOFPOSSIONDT_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDAOFPOSSIONDT" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="VTTDAOFNOTICEISSEDT_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDAOFNOTICEISSEDT_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDAOFNOTICEISSEDT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLDefaulterList" runat="server" /></td><td><asp:TextBox ID="LBLDefaulterList" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLDOB" runat="server" /></td><td><asp:TextBox ID="LBLDOB" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLExpiryDt" runat="server" /></td><td><asp:TextBox ID="LBLExpiryDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLFirstMonInst" runat="server" /></td><td><asp:TextBox ID="LBLFirstMonInst" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLInstallmentAmount" runat="server" /></td><td><asp:TextBox ID="LBLInstallmentAmount" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLMemFatHusLName" runat="server" /></td><td><asp:TextBox ID="LBLMemFatHusLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLMemId" runat="server" /></td><td><asp:TextBox ID="LBLMemId" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLMemLName" runat="server" /></td><td><asp:TextBox ID="LBLMemLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLRestMonthInst" runat="server" /></td><td><asp:TextBox ID="LBLRestMonthInst" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLSurType" runat="server" /></td><td><asp:TextBox ID="LBLSurType" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="msgvalue" runat="server" /></td></tr>
<tr><td></td><td><asp:Label ID="sbProcess" runat="server" /></td></tr>
<tr><td><asp:Label ID="LBTNADDRESS" runat="server" /></td><td><input type="button" id="BTNADDRESS" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LBTNInterestParameter" runat="server" /></td><td><input type="button" id="BTNInterestParameter" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LBTNInterestRate" runat="server" /></td><td><input type="button" id="BTNInterestRate" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LBTNRepaymentCalc" runat="server" /></td><td><input type="button" id="BTNRepaymentCalc" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LBTNRepaymentSch" runat="server" /></td><td><input type="button" id="BTNRepaymentSch" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LCBOCyID" runat="server" /></td><td><asp:DropDownList ID="CBOCyID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOIntVariance" runat="server" /></td><td><asp:DropDownList ID="CBOIntVariance" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOSanctnAuth" runat="server" /></td><td><asp:DropDownList ID="CBOSanctnAuth" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOSplRateID" runat="server" /></td><td><asp:DropDownList ID="CBOSplRateID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOMortBy" runat="server" /></td><td><asp:DropDownList ID="CBOMortBy" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCHKAcctLevelAdd" runat="server" /></td><td><asp:CheckBox ID="CHKAcctLevelAdd" runat="server" AutoPostBack="true" /></td></tr>
<tr><td><asp:Label ID="LCHKWhetherRepatriate" runat="server" /></td><td><asp:CheckBox ID="CHKWhetherRepatriate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCKLChargeId" runat="server" /></td><td><asp:CheckBoxList ID="CKLChargeId" runat="server" RepeatDirection="Horizontal" /></td></tr>
</table>
<div><asp:Label ID="LTXTGN_CustomerInformation" runat="server" /> <asp:Label ID="LTXTGN_LoanInformation" runat="server" /> <asp:Label ID="LTXTGN_AccountInformation" runat="server" /> <asp:Label ID="LTXTGN_InterestInformation" runat="server" /> <asp:Label ID="LTXTGN_RepaymentInformation" runat="server" /> <asp:Label ID="LTXTGN_RemarkInformation" runat="server" /> <asp:Label ID="LTXTSF_Information" runat="server" /></div>
</div>
<table><tr><td id="sbOprTag" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td></tr></table>
<div style="display:none">
<input type="button" id="btnHidden" runat="server" value="..." style="display:none" />
<input type="hidden" id="HDNAcctCharge" runat="server" />
<input type="hidden" id="HDNAddressHdn" runat="server" />
<input type="hidden" id="HDNAddressRdOnly" runat="server" />
<input type="hidden" id="HDNBrID_FK" runat="server" />
<input type="hidden" id="HDNBusnsDate" runat="server" />
<input type="hidden" id="HDNCusID_FK" runat="server" />
<input type="hidden" id="HDNEFI" runat="server" />
<input type="hidden" id="HDNGroupID" runat="server" />
<input type="hidden" id="HDNHdnRepaySch" runat="server" />
<input type="hidden" id="HDNInitial" runat="server" />
<input type="hidden" id="HDNIntParam" runat="server" />
<input type="hidden" id="HDNIntVarTemp" runat="server" />
<input type="hidden" id="HDNIntVarTmp" runat="server" />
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
</div>
</form>
</body>
</html>
