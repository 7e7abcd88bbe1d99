<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_EMICalculator_MW_Add" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<%@ Register TagPrefix="gr" Namespace="" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>EMI Calculator</title>
<script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body>
<form id="Form1" method="post" runat="server">
<table><tr><td id="sbOprTag" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div id="TTToolBar"></div>
<div id="divKeyF" runat="server"><table>
</table></div>
<div id="divDet" runat="server"><table>
<tr><td></td><td><input type="button" id="btnAddToGRDShowResult" runat="server" value="AddToGRDShowResult" /></td></tr>
<tr><td></td><td><gr:Grid ID="GRDShowResult" runat="server" /> <asp:Label ID="VGRDShowResult" runat="server" /></td></tr>
<tr><td colspan="2"><table id="ShowResult"><tr><td>
<input type="hidden" id="HDNDate" runat="server" />
<input type="hidden" id="HDNEMI" runat="server" />
<input type="hidden" id="HDNPrincipalDemand" runat="server" />
<input type="hidden" id="HDNInterestDemand" runat="server" />
<input type="hidden" id="HDNBalance" runat="server" />
</td></tr></table></td></tr>
<tr><td><asp:Label ID="LLBLDurDay" runat="server" /></td><td><asp:TextBox ID="LBLDurDay" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLDurMon" runat="server" /></td><td><asp:TextBox ID="LBLDurMon" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLFrequency" runat="server" /></td><td><asp:TextBox ID="LBLFrequency" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLLoanAmount" runat="server" /></td><td><asp:TextBox ID="LBLLoanAmount" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLRateofInterest" runat="server" /></td><td><asp:TextBox ID="LBLRateofInterest" runat="server" /></td></tr>
<tr><td><asp:Label ID="LLBLStartDate" runat="server" /></td><td><asp:TextBox ID="LBLStartDate" runat="server" /></td></tr>
<tr><td></td><td><input type="button" id="BTNClose" runat="server" value="Close" /></td></tr>
</table></div>
<div>
<input type="button" id="btnChildMnu" runat="server" value="ChildMnu" />
<input type="button" id="BtnParent" runat="server" value="Parent" />
<input type="text" id="txtGetIt" runat="server" />
<input type="button" id="btnGetIt" runat="server" value="GetIt" />
<input type="button" id="BtnHome" runat="server" value="Home" />
<input type="button" id="BtnLogout" runat="server" value="Logout" />
<input type="button" id="BtnExit" runat="server" value="Exit" />
<input type="button" id="BtnHelp" runat="server" value="Help" />
<input type="button" id="btnGHUHidden" runat="server" value="GHUHidden" />
<input type="hidden" id="HDNCommon" runat="server" />
<input type="hidden" id="HdnPageQryStrVal" runat="server" />
<input type="hidden" id="HdnScrType" runat="server" />
<input type="hidden" id="HdnErrMsgvalue" runat="server" />
<input type="button" id="btnHdnErrMsg" runat="server" value="HdnErrMsg" />
<input type="button" id="btnToolHidden" runat="server" value="ToolHidden" />
<input type="hidden" id="ToolTxt" runat="server" />
<input type="hidden" id="PrevToolTxt" runat="server" />
<input type="hidden" id="HdnErrMsgTxt" runat="server" />
<input type="hidden" id="HdnMenuID" runat="server" />
<input type="hidden" id="HdnScreenID" runat="server" />
<input type="hidden" id="Hdnxml" runat="server" />
<input type="hidden" id="hdndt" runat="server" />
<input type="hidden" id="HdnStrTag" runat="server" />
<input type="hidden" id="HDN_HDU_PK_ID" runat="server" />
<input type="hidden" id="hdnGrdRecStatus" runat="server" />
<asp:Label ID="LTXTPGCaption" runat="server" />
<input type="hidden" id="HDNDurYr" runat="server" />
<input type="button" id="btnHidden" runat="server" value="Hidden" />
<asp:Xml ID="Xml2" runat="server" />
</div>
</form>
</body>
</html>
