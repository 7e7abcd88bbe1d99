<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_LON_Insurance" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head>
    <title>Insurance Details</title>
    <script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body onload="OnPageLoad()">
<form id="Form1" method="post" runat="server">
<table width="100%">
    <tr><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td><td><asp:Label ID="LBLCmpName" runat="server" /></td></tr>
    <tr><td id="tdMenuPath" runat="server" colspan="3"></td><td><asp:Label ID="LTXTPGCaption" runat="server" /></td></tr>
</table>
<div id="TTToolBar"></div>
<div><input type="button" id="BtnParent" runat="server" value="BtnParent" /> <input type="button" id="BtnClose" runat="server" value="BtnClose" /> <input type="button" id="BtnHome" runat="server" value="BtnHome" /> <input type="button" id="BtnLogout" runat="server" value="BtnLogout" /> <input type="button" id="BtnExit" runat="server" value="BtnExit" /> <input type="button" id="BtnHelp" runat="server" value="BtnHelp" /> <input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="btnGetIt" /> <input type="button" id="btnChildMnu" runat="server" value="btnChildMnu" /></div>
<div><asp:Xml ID="Xml1" runat="server" /> <asp:Xml ID="Xml2" runat="server" /></div>
<div id="divKeyF" runat="server">
    <table>
        <tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /> <asp:Label ID="VTXTBrID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTPrdID" runat="server" /></td><td><tt:TTtext ID="TXTPrdID" runat="server" /> <asp:TextBox ID="DTXTPrdID" runat="server" /> <input type="button" id="TTFTXTPrdID" runat="server" value="..." /> <asp:Label ID="VTXTPrdID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /> <asp:TextBox ID="DTXTAcctID" runat="server" /> <input type="button" id="TTFTXTAcctID" runat="server" value="..." /> <asp:Label ID="VTXTAcctID" runat="server" /></td></tr>
    </table>
</div>
<div id="divDet" runat="server">
    <table>
        <tr><td><asp:Label ID="LTXTChequeNo" runat="server" /></td><td><tt:TTtext ID="TXTChequeNo" runat="server" /> <asp:Label ID="VTXTChequeNo" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTFileno" runat="server" /></td><td><asp:TextBox ID="TXTFileno" runat="server" /></td></tr>
        <tr><td>TXTcusid</td><td><asp:TextBox ID="TXTcusid" runat="server" /></td></tr>
        <tr><td>TXTAcctname</td><td><asp:TextBox ID="TXTAcctname" runat="server" /></td></tr>
        <tr><td>TxtAccstatus</td><td><asp:TextBox ID="TxtAccstatus" runat="server" /></td></tr>
        <tr><td>TXTSancdate</td><td><asp:TextBox ID="TXTSancdate" runat="server" /></td></tr>
        <tr><td>TXTDisbsta</td><td><asp:TextBox ID="TXTDisbsta" runat="server" /></td></tr>
        <tr><td>TXTLotenure</td><td><asp:TextBox ID="TXTLotenure" runat="server" /></td></tr>
        <tr><td>TXTAccstatnpa</td><td><asp:TextBox ID="TXTAccstatnpa" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDChequeDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDChequeDt" runat="server" /> <asp:Label ID="VTTDChequeDt_TEXT" runat="server" /></td></tr>
        <tr><td>TXTLoanroi</td><td><asp:TextBox ID="TXTLoanroi" runat="server" /></td></tr>
        <tr><td>TXTLoexpdate</td><td><asp:TextBox ID="TXTLoexpdate" runat="server" /></td></tr>
        <tr><td>TTDPocostdt</td><td><dt:TTDateWeb ID="TTDPocostdt" runat="server" /></td></tr>
        <tr><td>TTDPocoendt</td><td><dt:TTDateWeb ID="TTDPocoendt" runat="server" /></td></tr>
        <tr><td>TTDPoprstdt</td><td><dt:TTDateWeb ID="TTDPoprstdt" runat="server" /></td></tr>
        <tr><td>TTDPoprendt</td><td><dt:TTDateWeb ID="TTDPoprendt" runat="server" /></td></tr>
        <tr><td>TTDLstprdt</td><td><dt:TTDateWeb ID="TTDLstprdt" runat="server" /></td></tr>
        <tr><td>TTDNxtdudt</td><td><dt:TTDateWeb ID="TTDNxtdudt" runat="server" /></td></tr>
        <tr><td>TXTInsuexeby</td><td><asp:TextBox ID="TXTInsuexeby" runat="server" /></td></tr>
        <tr><td>TXTCommni</td><td><asp:TextBox ID="TXTCommni" runat="server" /></td></tr>
        <tr><td>TXTLoanemi</td><td><asp:TextBox ID="TXTLoanemi" runat="server" /></td></tr>
        <tr><td>lblfilename</td><td><asp:TextBox ID="lblfilename" runat="server" /></td></tr>
        <tr><td>TXTPrpayfr</td><td><asp:TextBox ID="TXTPrpayfr" runat="server" /></td></tr>
        <tr><td>TXTPolinomi</td><td><asp:TextBox ID="TXTPolinomi" runat="server" /></td></tr>
        <tr><td>TXTPopapar</td><td><asp:TextBox ID="TXTPopapar" runat="server" /></td></tr>
        <tr><td>TXTAddicov</td><td><asp:TextBox ID="TXTAddicov" runat="server" /></td></tr>
        <tr><td>TXTAddetail</td><td><asp:TextBox ID="TXTAddetail" runat="server" /></td></tr>
        <tr><td>TXTProcessedby</td><td><asp:TextBox ID="TXTProcessedby" runat="server" /></td></tr>
        <tr><td>TXTId</td><td><asp:TextBox ID="TXTId" runat="server" /></td></tr>
        <tr><td>TXTCondet</td><td><asp:TextBox ID="TXTCondet" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTRezVal" runat="server" /></td><td><asp:TextBox ID="TXTRezVal" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTpolicerno" runat="server" /></td><td><asp:TextBox ID="TXTpolicerno" runat="server" /></td></tr>
        <tr><td>TXTPolicybene</td><td><asp:TextBox ID="TXTPolicybene" runat="server" /></td></tr>
        <tr><td>Txtasondate</td><td><asp:TextBox ID="Txtasondate" runat="server" /></td></tr>
        <tr><td>TXTMarBui</td><td><asp:TextBox ID="TXTMarBui" runat="server" /></td></tr>
        <tr><td>TXTPremamt</td><td><asp:TextBox ID="TXTPremamt" runat="server" /></td></tr>
        <tr><td>Txttotsec</td><td><asp:TextBox ID="Txttotsec" runat="server" /></td></tr>
        <tr><td>TXTGsttax</td><td><asp:TextBox ID="TXTGsttax" runat="server" /></td></tr>
        <tr><td>TXTTopre</td><td><asp:TextBox ID="TXTTopre" runat="server" /></td></tr>
        <tr><td>TXTProp</td><td><asp:TextBox ID="TXTProp" runat="server" /></td></tr>
        <tr><td>CBOPolinature</td><td><asp:DropDownList ID="CBOPolinature" runat="server" /></td></tr>
        <tr><td>CBOPolicycover</td><td><asp:DropDownList ID="CBOPolicycover" runat="server" /></td></tr>
        <tr><td>CBOPrpayfr</td><td><asp:DropDownList ID="CBOPrpayfr" runat="server" /></td></tr>
        <tr><td>CBOInsur</td><td><asp:DropDownList ID="CBOInsur" runat="server" /></td></tr>
        <tr><td>CBOProperty</td><td><asp:DropDownList ID="CBOProperty" runat="server" /></td></tr>
        <tr><td>TXTPolino</td><td><asp:TextBox ID="TXTPolino" runat="server" /></td></tr>
        <tr><td><asp:Label ID="msgvalue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="sbProcess" runat="server" /></td></tr>
        <tr><td><asp:Label ID="VTTDtMSEC_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBLLOexpdate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="VTTDtSSEC_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTSecID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDTCSEC" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTSancamt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTDisb" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTFirdis" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXLasdis" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTAcctsta" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LblAccstatNpa" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDTMSEC" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDTSSEC" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTPropID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBLUpdate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTMarket" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBLAsondate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBLMarBui" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDTBulk" runat="server" /></td></tr>
    </table>
</div>
<table width="100%"><tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr></table>
<div><input type="hidden" id="HDNCommon" runat="server" /> <input type="hidden" id="HdnPageQryStrVal" runat="server" /> <input type="hidden" id="HdnScrType" runat="server" /> <input type="hidden" id="HdnErrMsgvalue" runat="server" /> <input type="hidden" id="ToolTxt" runat="server" /> <input type="hidden" id="PrevToolTxt" runat="server" /> <input type="hidden" id="HdnErrMsgTxt" runat="server" /> <input type="hidden" id="HdnMenuID" runat="server" /> <input type="hidden" id="HdnScreenID" runat="server" /> <input type="hidden" id="Hdnxml" runat="server" /> <input type="hidden" id="hdndt" runat="server" /> <input type="hidden" id="HdnStrTag" runat="server" /> <input type="hidden" id="HDN_HDU_PK_ID" runat="server" /> <input type="hidden" id="HdnDynTlBrChange" runat="server" /> <input type="hidden" id="HDN_URL" runat="server" /> <input type="hidden" id="HDNOprBrID" runat="server" /> <input type="hidden" id="HDNROI" runat="server" /> <input type="hidden" id="HDNEMI" runat="server" /> <input type="hidden" id="HDNTENR" runat="server" /></div>
<div style="display:none"><input type="button" id="btnToolHidden" runat="server" value="btnToolHidden" /> <input type="button" id="btnGHUHidden" runat="server" value="btnGHUHidden" /> <input type="button" id="btnHdnErrMsg" runat="server" value="btnHdnErrMsg" /> <input type="button" id="btnHidden" runat="server" value="btnHidden" /></div>
</form>
</body>
</html>
