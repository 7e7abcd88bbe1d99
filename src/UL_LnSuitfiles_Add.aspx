<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_LnSuitfiles_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>LnSuitfiles_Add</title>
<script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body>
<form id="Form1" method="post" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div><asp:Label ID="LBLCmpName" runat="server" /> <asp:Label ID="LTXTPGCaption" runat="server" /> <input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="button" id="BtnHome" runat="server" value="Home" /> <input type="button" id="BtnLogout" runat="server" value="Logout" /> <input type="button" id="BtnExit" runat="server" value="Exit" /> <input type="button" id="BtnHelp" runat="server" value="Help" /> <input type="button" id="btnChildMnu" runat="server" value="Menu" /> <input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<asp:Xml ID="Xml1" runat="server" />
<asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/UL_ChildMenu.xslt" />
<div id="divKeyF" runat="server"><table>
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <asp:Label ID="VTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTPrdID" runat="server" /></td><td><asp:TextBox ID="TXTPrdID" runat="server" /> <asp:TextBox ID="DTXTPrdID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <asp:TextBox ID="DTXTAcctID" runat="server" /> <asp:Label ID="VTXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="..." /></td></tr>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td><asp:Label ID="LMULRemarks" runat="server" /></td><td><asp:TextBox ID="MULRemarks" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td><asp:Label ID="LTTCAppliedAmt" runat="server" /></td><td><tt:TTtext ID="TTCAppliedAmt" runat="server" /> <asp:Label ID="VTTCAppliedAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTCLnAmt" runat="server" /></td><td><tt:TTtext ID="TTCLnAmt" runat="server" /> <asp:Label ID="VTTCLnAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTCSanctionAmt" runat="server" /></td><td><tt:TTtext ID="TTCSanctionAmt" runat="server" /> <asp:Label ID="VTTCSanctionAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTCTotEligibleAmt" runat="server" /></td><td><tt:TTtext ID="TTCTotEligibleAmt" runat="server" /> <asp:Label ID="VTTCTotEligibleAmt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDOpeningDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDOpeningDt" runat="server" /> <asp:Label ID="VTTDOpeningDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDRepayStDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDRepayStDt" runat="server" /> <asp:Label ID="VTTDRepayStDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDSanctionDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDSanctionDt" runat="server" /> <asp:Label ID="VTTDSanctionDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDValueDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDValueDt" runat="server" /> <asp:Label ID="VTTDValueDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDDODeedDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDODeedDt" runat="server" /> <asp:Label ID="VTTDDODeedDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDDOMDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDOMDt" runat="server" /> <asp:Label ID="VTTDDOMDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDEcumFrmDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDEcumFrmDt" runat="server" /> <asp:Label ID="VTTDEcumFrmDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDEcumToDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDEcumToDt" runat="server" /> <asp:Label ID="VTTDEcumToDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDFurEcumFrmDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDFurEcumFrmDt" runat="server" /> <asp:Label ID="VTTDFurEcumFrmDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDFurEcumToDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDFurEcumToDt" runat="server" /> <asp:Label ID="VTTDFurEcumToDt_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDDOCDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDDOCDt" runat="server" /> <asp:Label ID="VTTDDOCDt_TEXT" runat="server" /></td></tr>
<tr><td>TTDPrelimin</td><td><dt:TTDateWeb ID="TTDPrelimin" runat="server" /></td></tr>
<tr><td>TTDdateofsuit</td><td><dt:TTDateWeb ID="TTDdateofsuit" runat="server" /></td></tr>
<tr><td>TTDFinal</td><td><dt:TTDateWeb ID="TTDFinal" runat="server" /></td></tr>
<tr><td>TTFDP</td><td><asp:TextBox ID="TTFDP" runat="server" /></td></tr>
<tr><td>TXTNature</td><td><asp:TextBox ID="TXTNature" runat="server" /></td></tr>
<tr><td>TxtForced</td><td><asp:TextBox ID="TxtForced" runat="server" /></td></tr>
<tr><td>TTDEXEC</td><td><dt:TTDateWeb ID="TTDEXEC" runat="server" /></td></tr>
<tr><td>TTDN1</td><td><dt:TTDateWeb ID="TTDN1" runat="server" /></td></tr>
<tr><td>TTDN2</td><td><dt:TTDateWeb ID="TTDN2" runat="server" /></td></tr>
<tr><td>TTDN3</td><td><dt:TTDateWeb ID="TTDN3" runat="server" /></td></tr>
<tr><td>TTDN4</td><td><dt:TTDateWeb ID="TTDN4" runat="server" /></td></tr>
<tr><td>TTDSYM</td><td><dt:TTDateWeb ID="TTDSYM" runat="server" /></td></tr>
<tr><td>TTDCJM</td><td><dt:TTDateWeb ID="TTDCJM" runat="server" /></td></tr>
<tr><td>TTDPUBLIC</td><td><dt:TTDateWeb ID="TTDPUBLIC" runat="server" /></td></tr>
<tr><td>TTVAl</td><td><dt:TTDateWeb ID="TTVAl" runat="server" /></td></tr>
<tr><td>TTDSN1</td><td><dt:TTDateWeb ID="TTDSN1" runat="server" /></td></tr>
<tr><td>TTDDA1</td><td><dt:TTDateWeb ID="TTDDA1" runat="server" /></td></tr>
<tr><td>TTDRP1</td><td><dt:TTDateWeb ID="TTDRP1" runat="server" /></td></tr>
<tr><td>TTNO1</td><td><asp:TextBox ID="TTNO1" runat="server" /></td></tr>
<tr><td>TTName1</td><td><asp:TextBox ID="TTName1" runat="server" /></td></tr>
<tr><td>TTBID1</td><td><asp:TextBox ID="TTBID1" runat="server" /></td></tr>
<tr><td>TTDCert1</td><td><dt:TTDateWeb ID="TTDCert1" runat="server" /></td></tr>
<tr><td>TTDSN2</td><td><dt:TTDateWeb ID="TTDSN2" runat="server" /></td></tr>
<tr><td>TTDDA2</td><td><dt:TTDateWeb ID="TTDDA2" runat="server" /></td></tr>
<tr><td>TTDRP2</td><td><dt:TTDateWeb ID="TTDRP2" runat="server" /></td></tr>
<tr><td>TTNO2</td><td><asp:TextBox ID="TTNO2" runat="server" /></td></tr>
<tr><td>TTName2</td><td><asp:TextBox ID="TTName2" runat="server" /></td></tr>
<tr><td>TTBID2</td><td><asp:TextBox ID="TTBID2" runat="server" /></td></tr>
<tr><td>TTDCert2</td><td><dt:TTDateWeb ID="TTDCert2" runat="server" /></td></tr>
<tr><td>TTDPUBLIC2</td><td><dt:TTDateWeb ID="TTDPUBLIC2" runat="server" /></td></tr>
<tr><td>TTDSN3</td><td><dt:TTDateWeb ID="TTDSN3" runat="server" /></td></tr>
<tr><td>TTDDA3</td><td><dt:TTDateWeb ID="TTDDA3" runat="server" /></td></tr>
<tr><td>TTDRP3</td><td><dt:TTDateWeb ID="TTDRP3" runat="server" /></td></tr>
<tr><td>TTNO3</td><td><asp:TextBox ID="TTNO3" runat="server" /></td></tr>
<tr><td>TTName3</td><td><asp:TextBox ID="TTName3" runat="server" /></td></tr>
<tr><td>TTBID3</td><td><asp:TextBox ID="TTBID3" runat="server" /></td></tr>
<tr><td>TTDCert3</td><td><dt:TTDateWeb ID="TTDCert3" runat="server" /></td></tr>
<tr><td>TTDPUBLIC3</td><td><dt:TTDateWeb ID="TTDPUBLIC3" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTSFSFDDT_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTSFSFDDT" runat="server" /> <asp:Label ID="VTTSFSFDDT_TEXT" runat="server" /></td></tr>
<tr><td>ttsfplintamt</td><td><tt:TTtext ID="ttsfplintamt" runat="server" /> <asp:Label ID="Vttsfplintamt" runat="server" /></td></tr>
<tr><td>TXTPlaintAmt</td><td><tt:TTtext ID="TXTPlaintAmt" runat="server" /></td></tr>
<tr><td>TXTNtrSuit</td><td><tt:TTtext ID="TXTNtrSuit" runat="server" /></td></tr>
<tr><td>TXTSuitno</td><td><tt:TTtext ID="TXTSuitno" runat="server" /></td></tr>
<tr><td>TXTpnladvcate</td><td><tt:TTtext ID="TXTpnladvcate" runat="server" /></td></tr>
<tr><td>TXTApealno</td><td><tt:TTtext ID="TXTApealno" runat="server" /></td></tr>
<tr><td>TXTNmEnfragncy</td><td><tt:TTtext ID="TXTNmEnfragncy" runat="server" /></td></tr>
<tr><td>TXTLitigtion</td><td><tt:TTtext ID="TXTLitigtion" runat="server" /></td></tr>
<tr><td>TXTcaseno</td><td><tt:TTtext ID="TXTcaseno" runat="server" /></td></tr>
<tr><td>TXTNamecourt</td><td><tt:TTtext ID="TXTNamecourt" runat="server" /></td></tr>
<tr><td>TXTOutcmcase</td><td><tt:TTtext ID="TXTOutcmcase" runat="server" /></td></tr>
<tr><td>TXTvalrname</td><td><tt:TTtext ID="TXTvalrname" runat="server" /></td></tr>
<tr><td>TTDjdgmntord</td><td><dt:TTDateWeb ID="TTDjdgmntord" runat="server" /></td></tr>
<tr><td>TTDDtpostkn</td><td><dt:TTDateWeb ID="TTDDtpostkn" runat="server" /></td></tr>
<tr><td>TTDDtPhyDtpostkn</td><td><dt:TTDateWeb ID="TTDDtPhyDtpostkn" runat="server" /></td></tr>
<tr><td>TTDjdgmntep</td><td><dt:TTDateWeb ID="TTDjdgmntep" runat="server" /></td></tr>
<tr><td>TXTappeal</td><td><tt:TTtext ID="TXTappeal" runat="server" /></td></tr>
<tr><td>TXTfdpCaseno</td><td><tt:TTtext ID="TXTfdpCaseno" runat="server" /></td></tr>
<tr><td>TXTepfail</td><td><tt:TTtext ID="TXTepfail" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOFSARFAESIINITD" runat="server" /></td><td><asp:DropDownList ID="CBOFSARFAESIINITD" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOFSARFAESIINITD" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDAOFPOSSIONDT_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDAOFPOSSIONDT" runat="server" /> <asp:Label ID="VTTDAOFPOSSIONDT_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDAOFNOTICEISSEDT_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDAOFNOTICEISSEDT" runat="server" /> <asp:Label ID="VTTDAOFNOTICEISSEDT_TEXT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDAOFSALEDT_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDAOFSALEDT" runat="server" /> <asp:Label ID="VTTDAOFSALEDT_TEXT" runat="server" /></td></tr>
<tr><td>ttsfVALOFPROPERTY</td><td><tt:TTtext ID="ttsfVALOFPROPERTY" runat="server" /> <asp:Label ID="VttsfVALOFPROPERTY" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOFMULFINANCE" runat="server" /></td><td><asp:DropDownList ID="CBOFMULFINANCE" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOFMULFINANCE" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOFRAUD" runat="server" /></td><td><asp:DropDownList ID="CBOFRAUD" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOFRAUD" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOCyID" runat="server" /></td><td><asp:DropDownList ID="CBOCyID" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOCyID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOIntVariance" runat="server" /></td><td><asp:DropDownList ID="CBOIntVariance" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td><asp:Label ID="LCBOSanctnAuth" runat="server" /></td><td><asp:DropDownList ID="CBOSanctnAuth" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOSanctnAuth" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOSplRateID" runat="server" /></td><td><asp:DropDownList ID="CBOSplRateID" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td><asp:Label ID="LCBOMortBy" runat="server" /></td><td><asp:DropDownList ID="CBOMortBy" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList> <asp:Label ID="VCBOMortBy" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCHKAcctLevelAdd" runat="server" /></td><td><asp:CheckBox ID="CHKAcctLevelAdd" runat="server" AutoPostBack="true" /></td></tr>
<tr><td><asp:Label ID="LCHKWhetherRepatriate" runat="server" /></td><td><asp:CheckBox ID="CHKWhetherRepatriate" runat="server" /></td></tr>
<tr><td>TTnextdt</td><td><dt:TTDateWeb ID="TTnextdt" runat="server" /></td></tr>
<tr><td>txtsuitnum</td><td><tt:TTtext ID="txtsuitnum" runat="server" /></td></tr>
<tr><td>txtpresentstat</td><td><tt:TTtext ID="txtpresentstat" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNBalanceDays" runat="server" /></td><td><tt:TTtext ID="TTNBalanceDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNIntVarRate" runat="server" /></td><td><tt:TTtext ID="TTNIntVarRate" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNMoratoriumMonth" runat="server" /></td><td><tt:TTtext ID="TTNMoratoriumMonth" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNTenureDays" runat="server" /></td><td><tt:TTtext ID="TTNTenureDays" runat="server" /> <asp:Label ID="VTTNTenureDays" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNTenureMonths" runat="server" /></td><td><tt:TTtext ID="TTNTenureMonths" runat="server" /> <asp:Label ID="VTTNTenureMonths" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAlterAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAlterAcctID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAppRegNo" runat="server" /></td><td><tt:TTtext ID="TXTAppRegNo" runat="server" /> <asp:TextBox ID="DTXTAppRegNo" runat="server" /> <input type="button" id="TTFTXTAppRegNo" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTCusBrID" runat="server" /></td><td><tt:TTtext ID="TXTCusBrID" runat="server" /> <asp:TextBox ID="DTXTCusBrID" runat="server" /> <asp:Label ID="VTXTCusBrID" runat="server" /> <input type="button" id="TTFTXTCusBrID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTCusID" runat="server" /></td><td><tt:TTtext ID="TXTCusID" runat="server" AutoPostBack="true" /> <asp:TextBox ID="DTXTCusID" runat="server" /> <asp:Label ID="VTXTCusID" runat="server" /> <input type="button" id="TTFTXTCusID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTEmpDgnCd" runat="server" /></td><td><tt:TTtext ID="TXTEmpDgnCd" runat="server" /> <asp:TextBox ID="DTXTEmpDgnCd" runat="server" /> <asp:Label ID="VTXTEmpDgnCd" runat="server" /> <input type="button" id="TTFTXTEmpDgnCd" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTLSONO" runat="server" /></td><td><tt:TTtext ID="TXTLSONO" runat="server" /> <asp:Label ID="VTXTLSONO" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTSubReg" runat="server" /></td><td><tt:TTtext ID="TXTSubReg" runat="server" /> <asp:Label ID="VTXTSubReg" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTTaluka" runat="server" /></td><td><tt:TTtext ID="TXTTaluka" runat="server" /> <asp:Label ID="VTXTTaluka" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPincode" runat="server" /></td><td><tt:TTtext ID="TXTPincode" runat="server" /> <asp:Label ID="VTXTPincode" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTDistrict" runat="server" /></td><td><tt:TTtext ID="TXTDistrict" runat="server" /> <asp:Label ID="VTXTDistrict" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTDocType" runat="server" /></td><td><tt:TTtext ID="TXTDocType" runat="server" /> <asp:Label ID="VTXTDocType" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNDocNum" runat="server" /></td><td><tt:TTtext ID="TTNDocNum" runat="server" /> <asp:Label ID="VTTNDocNum" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPurpofLn" runat="server" /></td><td><tt:TTtext ID="TXTPurpofLn" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTSanctionBy" runat="server" /></td><td><tt:TTtext ID="TXTSanctionBy" runat="server" /> <asp:TextBox ID="DTXTSanctionBy" runat="server" /> <asp:Label ID="VTXTSanctionBy" runat="server" /> <input type="button" id="TTFTXTSanctionBy" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTSectorCode" runat="server" /></td><td><tt:TTtext ID="TXTSectorCode" runat="server" /> <asp:TextBox ID="DTXTSectorCode" runat="server" /> <asp:Label ID="VTXTSectorCode" runat="server" /> <input type="button" id="TTFTXTSectorCode" runat="server" value="..." /></td></tr>
<tr><td>TTDEM1</td><td><asp:TextBox ID="TTDEM1" runat="server" /></td></tr>
<tr><td>TTDEM2</td><td><asp:TextBox ID="TTDEM2" runat="server" /></td></tr>
<tr><td>TTDEM3</td><td><asp:TextBox ID="TTDEM3" runat="server" /></td></tr>
<tr><td>TTDEM4</td><td><asp:TextBox ID="TTDEM4" runat="server" /></td></tr>
<tr><td>TTRES1</td><td><asp:TextBox ID="TTRES1" runat="server" /></td></tr>
<tr><td>TTRES2</td><td><asp:TextBox ID="TTRES2" runat="server" /></td></tr>
<tr><td>TTRES3</td><td><asp:TextBox ID="TTRES3" runat="server" /></td></tr>
<tr><td>TTEAST</td><td><asp:TextBox ID="TTEAST" runat="server" /></td></tr>
<tr><td>TTWEST</td><td><asp:TextBox ID="TTWEST" runat="server" /></td></tr>
<tr><td>TTNORTh</td><td><asp:TextBox ID="TTNORTh" runat="server" /></td></tr>
<tr><td>TTSouth</td><td><asp:TextBox ID="TTSouth" runat="server" /></td></tr>
<tr><td>TTBorder</td><td><asp:TextBox ID="TTBorder" runat="server" /></td></tr>
<tr><td>TTMeasure</td><td><asp:TextBox ID="TTMeasure" runat="server" /></td></tr>
<tr><td>MULRemark1</td><td><asp:TextBox ID="MULRemark1" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td>MULRemark2</td><td><asp:TextBox ID="MULRemark2" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td>MULRemark3</td><td><asp:TextBox ID="MULRemark3" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td>MULRemark</td><td><asp:TextBox ID="MULRemark" runat="server" TextMode="MultiLine" /></td></tr>
<tr><td>TXTADD</td><td><asp:TextBox ID="TXTADD" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLDefaulterList" runat="server" /></td><td><asp:TextBox ID="LBLDefaulterList" runat="server" /> <input type="button" id="TTFLBLDefaulterList" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LLBLDOB" runat="server" /></td><td><asp:TextBox ID="LBLDOB" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLExpiryDt" runat="server" /></td><td><asp:TextBox ID="LBLExpiryDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLFirstMonInst" runat="server" /></td><td><asp:TextBox ID="LBLFirstMonInst" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLInstallmentAmount" runat="server" /></td><td><asp:TextBox ID="LBLInstallmentAmount" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLMemFatHusLName" runat="server" /></td><td><asp:TextBox ID="LBLMemFatHusLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLMemId" runat="server" /></td><td><asp:TextBox ID="LBLMemId" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLMemLName" runat="server" /></td><td><asp:TextBox ID="LBLMemLName" runat="server" /> <asp:Label ID="VLBLMemLName" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLRestMonthInst" runat="server" /></td><td><asp:TextBox ID="LBLRestMonthInst" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLSurType" runat="server" /></td><td><asp:TextBox ID="LBLSurType" runat="server" /></td></tr>
<tr><td>TTpublicationdt</td><td><dt:TTDateWeb ID="TTpublicationdt" runat="server" /></td></tr>
<tr><td>cbopossesion</td><td><asp:DropDownList ID="cbopossesion" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td><asp:Label ID="LBTNADDRESS" runat="server" /></td><td><input type="button" id="BTNADDRESS" runat="server" value="Address" /> <asp:Label ID="VBTNADDRESS" runat="server" /></td></tr>
<tr><td><asp:Label ID="LBTNInterestParameter" runat="server" /></td><td><input type="button" id="BTNInterestParameter" runat="server" value="Interest Parameter" /></td></tr>
<tr><td><asp:Label ID="LBTNInterestRate" runat="server" /></td><td><input type="button" id="BTNInterestRate" runat="server" value="Interest Rate" /></td></tr>
<tr><td><asp:Label ID="LBTNRepaymentCalc" runat="server" /></td><td><input type="button" id="BTNRepaymentCalc" runat="server" value="Repayment Calc" /></td></tr>
<tr><td><asp:Label ID="LBTNRepaymentSch" runat="server" /></td><td><input type="button" id="BTNRepaymentSch" runat="server" value="Repayment Schedule" /></td></tr>
</table></div>
<div><asp:Label ID="LTXTSF_Information" runat="server" /> <asp:Label ID="lttsfplintamt" runat="server" /> <asp:Label ID="lttsfVALOFPROPERTY" runat="server" /> <asp:Label ID="LTXTGN_CustomerInformation" runat="server" /> <asp:Label ID="LTXTGN_LoanInformation" runat="server" /> <asp:Label ID="LTXTGN_AccountInformation" runat="server" /> <asp:Label ID="LTXTGN_InterestInformation" runat="server" /> <asp:Label ID="LTXTGN_RepaymentInformation" runat="server" /> <asp:Label ID="LTXTGN_RemarkInformation" runat="server" /> <input type="button" id="btnHidden" runat="server" style="display:none" /> <asp:Label ID="msgvalue" runat="server" /> <input type="button" id="btnGHUHidden" runat="server" style="display:none" /> <input type="hidden" id="HDNCommon" runat="server" /> <input type="hidden" id="HdnErrMsgvalue" runat="server" /> <input type="button" id="btnHdnErrMsg" runat="server" style="display:none" /> <input type="button" id="btnToolHidden" runat="server" style="display:none" /> <input type="hidden" id="PrevToolTxt" runat="server" /> <input type="hidden" id="HdnErrMsgTxt" runat="server" /> <input type="hidden" id="HdnMenuID" runat="server" /> <input type="hidden" id="HdnScreenID" runat="server" /> <input type="hidden" id="hdndt" runat="server" /> <asp:Label ID="sbProcess" runat="server" /> <input type="hidden" id="HdnStrTag" runat="server" /> <input type="hidden" id="HDN_HDU_PK_ID" runat="server" /> <input type="hidden" id="HdnDynTlBrChange" runat="server" /> <input type="hidden" id="HDN_URL" runat="server" /> <input type="hidden" id="HDNDisableAll" runat="server" /> <asp:CheckBoxList ID="CKLChargeId" runat="server" /> <asp:Label ID="LTXTSecId" runat="server" /> <asp:Label ID="LTXTPropId" runat="server" /> <asp:Label ID="LTXTSecVal" runat="server" /> <asp:Label ID="VTXTSecId" runat="server" /> <asp:Label ID="VTXTPropId" runat="server" /> <asp:Label ID="VTXTSecVal" runat="server" /> <asp:Label ID="VHDNAddressHdn" runat="server" /> <input type="hidden" id="HDNAcctCharge" runat="server" /> <input type="hidden" id="HDNAddressHdn" runat="server" /> <input type="hidden" id="HDNAddressRdOnly" runat="server" /> <input type="hidden" id="HDNBrID_FK" runat="server" /> <input type="hidden" id="HDNBusnsDate" runat="server" /> <input type="hidden" id="HDNCusID_FK" runat="server" /> <input type="hidden" id="HDNEFI" runat="server" /> <input type="hidden" id="HDNGroupID" runat="server" /> <input type="hidden" id="HDNHdnRepaySch" runat="server" /> <input type="hidden" id="HDNInitial" runat="server" /> <input type="hidden" id="HDNIntParam" runat="server" /> <input type="hidden" id="HDNIntVarTemp" runat="server" /> <input type="hidden" id="HDNIntVarTmp" runat="server" /> <input type="hidden" id="HDNMemFatHusFName" runat="server" /> <input type="hidden" id="HDNMemFatHusMName" runat="server" /> <input type="hidden" id="HDNMemFName" runat="server" /> <input type="hidden" id="HDNMemMName" runat="server" /> <input type="hidden" id="HDNMnuID" runat="server" /> <input type="hidden" id="HDNOprBrID" runat="server" /> <input type="hidden" id="HDNParam" runat="server" /> <input type="hidden" id="HDNParamValue" runat="server" /> <input type="hidden" id="HDNPrdID_FK" runat="server" /> <input type="hidden" id="HDNProcessingDt" runat="server" /> <input type="hidden" id="HDNRepayTemp" runat="server" /> <input type="hidden" id="HDNROI" runat="server" /> <input type="hidden" id="HDNScrMVal" runat="server" /> <input type="hidden" id="HDNTag" runat="server" /> <input type="hidden" id="HDNTenureYears" runat="server" /> <input type="hidden" id="HDNTitle" runat="server" /> <asp:Label ID="LCKLChargeId" runat="server" /> <input type="hidden" id="Hdnxml" runat="server" /> <input type="hidden" id="HdnPageQryStrVal" runat="server" /> <input type="hidden" id="HdnScrType" runat="server" /> <input type="hidden" id="ToolTxt" runat="server" /></div>
<table><tr><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td></tr></table>
</form>
</body>
</html>
