<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_LON_SecValue" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="WELNONO" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head>
    <title>Security Value</title>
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
        <tr><td>TXTSancAmt</td><td><asp:TextBox ID="TXTSancAmt" runat="server" /></td></tr>
        <tr><td>TXTDisbAmt</td><td><asp:TextBox ID="TXTDisbAmt" runat="server" /></td></tr>
        <tr><td>TXTFDisb</td><td><asp:TextBox ID="TXTFDisb" runat="server" /></td></tr>
        <tr><td>TXTLasdisb</td><td><asp:TextBox ID="TXTLasdisb" runat="server" /></td></tr>
        <tr><td>TxtAcctstat</td><td><asp:TextBox ID="TxtAcctstat" runat="server" /></td></tr>
        <tr><td>TXTAccstatnpa</td><td><asp:TextBox ID="TXTAccstatnpa" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDChequeDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDChequeDt" runat="server" /> <asp:Label ID="VTTDChequeDt_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTSecID" runat="server" /></td><td><asp:TextBox ID="TXTSecID" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDTCSEC" runat="server" /></td><td><dt:TTDateWeb ID="TTDTCSEC" runat="server" /></td></tr>
        <tr><td>TTDateason</td><td><dt:TTDateWeb ID="TTDateason" runat="server" /></td></tr>
        <tr><td>TXTMSEC</td><td><asp:TextBox ID="TXTMSEC" runat="server" /></td></tr>
        <tr><td>TXTSSEC</td><td><asp:TextBox ID="TXTSSEC" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTPropID" runat="server" /></td><td><asp:TextBox ID="TXTPropID" runat="server" /></td></tr>
        <tr><td>lblfilename</td><td><asp:TextBox ID="lblfilename" runat="server" /></td></tr>
        <tr><td>TXTLasupd</td><td><asp:TextBox ID="TXTLasupd" runat="server" /></td></tr>
        <tr><td>Txtlstappr</td><td><asp:TextBox ID="Txtlstappr" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTRezVal" runat="server" /></td><td><asp:TextBox ID="TXTRezVal" runat="server" /></td></tr>
        <tr><td>TXTlinkaccts</td><td><asp:TextBox ID="TXTlinkaccts" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTLatitude" runat="server" /></td><td><asp:TextBox ID="TXTLatitude" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTLongitude" runat="server" /></td><td><asp:TextBox ID="TXTLongitude" runat="server" /></td></tr>
        <tr><td>TXTMarketval</td><td><asp:TextBox ID="TXTMarketval" runat="server" AutoPostBack="true" /></td></tr>
        <tr><td>Txtasondate</td><td><asp:TextBox ID="Txtasondate" runat="server" /></td></tr>
        <tr><td>TXTMarBui</td><td><asp:TextBox ID="TXTMarBui" runat="server" /></td></tr>
        <tr><td>Txttotsec</td><td><asp:TextBox ID="Txttotsec" runat="server" /></td></tr>
        <tr><td>TXTProp</td><td><asp:TextBox ID="TXTProp" runat="server" /></td></tr>
        <tr><td>TXTTBulk</td><td><asp:TextBox ID="TXTTBulk" runat="server" /></td></tr>
        <tr><td>TXTBuilderName</td><td><asp:TextBox ID="TXTBuilderName" runat="server" /></td></tr>
        <tr><td>TXTProjectName</td><td><asp:TextBox ID="TXTProjectName" runat="server" /></td></tr>
        <tr><td>TXTSpecify</td><td><asp:TextBox ID="TXTSpecify" runat="server" /></td></tr>
        <tr><td>Txtupdated</td><td><asp:TextBox ID="Txtupdated" runat="server" /></td></tr>
        <tr><td>Txtupdatedon</td><td><asp:TextBox ID="Txtupdatedon" runat="server" /></td></tr>
        <tr><td>CBOCersai</td><td><asp:DropDownList ID="CBOCersai" runat="server" /></td></tr>
        <tr><td>CBOTypofProperty</td><td><asp:DropDownList ID="CBOTypofProperty" runat="server" /></td></tr>
        <tr><td>CBOCommercial</td><td><asp:DropDownList ID="CBOCommercial" runat="server" /></td></tr>
        <tr><td>CBOIndHouse</td><td><asp:DropDownList ID="CBOIndHouse" runat="server" /></td></tr>
        <tr><td>CBOVacant</td><td><asp:DropDownList ID="CBOVacant" runat="server" /></td></tr>
        <tr><td>CBOTypeOfTrans</td><td><asp:DropDownList ID="CBOTypeOfTrans" runat="server" /></td></tr>
        <tr><td>CBOSATIS</td><td><asp:DropDownList ID="CBOSATIS" runat="server" /></td></tr>
        <tr><td>CBOProperty</td><td><asp:DropDownList ID="CBOProperty" runat="server" /></td></tr>
        <tr><td><asp:Label ID="sbProcess" runat="server" /></td></tr>
        <tr><td><asp:Label ID="VTTDtMSEC_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="VTTDtCSEC_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="VTTDtSSEC_TEXT" runat="server" /></td></tr>
        <tr><td><asp:Label ID="msgvalue" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTSancamt" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTDisb" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTFirdis" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXLasdis" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTAcctsta" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LblAccstatNpa" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDTMSEC" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDTSSEC" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBLUpdate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTLinkaccts" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTXTMarket" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBLAsondate" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LBLMarBui" runat="server" /></td></tr>
        <tr><td><asp:Label ID="LTTDTBulk" runat="server" /></td></tr>
        <tr><td><asp:Label ID="objSubLbl" runat="server" /></td></tr>
    </table>
</div>
<table width="100%"><tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbOprTag" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td></tr></table>
<div><input type="hidden" id="HDNCommon" runat="server" /> <input type="hidden" id="HdnPageQryStrVal" runat="server" /> <input type="hidden" id="HdnScrType" runat="server" /> <input type="hidden" id="HdnErrMsgvalue" runat="server" /> <input type="hidden" id="ToolTxt" runat="server" /> <input type="hidden" id="PrevToolTxt" runat="server" /> <input type="hidden" id="HdnErrMsgTxt" runat="server" /> <input type="hidden" id="HdnMenuID" runat="server" /> <input type="hidden" id="HdnScreenID" runat="server" /> <input type="hidden" id="Hdnxml" runat="server" /> <input type="hidden" id="hdndt" runat="server" /> <input type="hidden" id="HdnStrTag" runat="server" /> <input type="hidden" id="HDN_HDU_PK_ID" runat="server" /> <input type="hidden" id="HdnDynTlBrChange" runat="server" /> <input type="hidden" id="HDN_URL" runat="server" /> <input type="hidden" id="HDNOprBrID" runat="server" /> <input type="hidden" id="HDNROI" runat="server" /> <input type="hidden" id="HDNEMI" runat="server" /> <input type="hidden" id="HDNTENR" runat="server" /></div>
<div style="display:none"><input type="button" id="btnToolHidden" runat="server" value="btnToolHidden" /> <input type="button" id="btnGHUHidden" runat="server" value="btnGHUHidden" /> <input type="button" id="btnHdnErrMsg" runat="server" value="btnHdnErrMsg" /> <input type="button" id="btnHidden" runat="server" value="btnHidden" /></div>
</form>
</body>
</html>
