<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_PDCScreen_NEW_EMP" %>
<%@ Register TagPrefix="tt" Namespace="TTtext.FRW" Assembly="WELNONO" %>
<%@ Register TagPrefix="dt" Namespace="TTDateWeb.TTControl" Assembly="WELNONO" %>
<!DOCTYPE html>
<html>
<head><title>PDCScreen_NEW_EMP</title>
<script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body>
<form id="Form1" method="post" runat="server">
<table><tr><td id="tdMenuPath" runat="server"></td><td id="tdBankName" runat="server"></td><td id="tdPrdDesc" runat="server"></td><td id="tdBusDt" runat="server"></td></tr></table>
<div><asp:Label ID="LBLCmpName" runat="server" /> <asp:Label ID="LTXTPGCaption" runat="server" /> <input type="button" id="BtnParent" runat="server" value="Up" /> <input type="button" id="BtnClose" runat="server" value="Close" /> <input type="text" id="txtGetIt" runat="server" /> <input type="button" id="btnGetIt" runat="server" value="Get It" /></div>
<asp:Xml ID="Xml2" runat="server" TransformSource="~/Includes/UL_ChildMenu.xslt" />
<div><table>
<tr><td><asp:Label ID="LTXTBrID" runat="server" /></td><td><tt:TTtext ID="TXTBrID" runat="server" /> <asp:TextBox ID="DTXTBrID" runat="server" /> <input type="button" id="TTFTXTBrID" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTBRSAcctId" runat="server" /></td><td><tt:TTtext ID="TXTBRSAcctId" runat="server" /> <asp:TextBox ID="DTXTBRSAcctId" runat="server" /> <input type="button" id="TTFTXTBRSAcctId" runat="server" value="..." /></td></tr>
<tr><td><asp:Label ID="LTXTBRSPrdId" runat="server" /></td><td><tt:TTtext ID="TXTBRSPrdId" runat="server" /> <asp:TextBox ID="DTXTBRSPrdId" runat="server" /> <input type="button" id="TTFTXTBRSPrdId" runat="server" value="..." /></td></tr>
<tr><td>AcctNo</td><td><asp:CheckBox ID="AcctNo" runat="server" /></td></tr>
<tr><td>StaffNo</td><td><asp:CheckBox ID="StaffNo" runat="server" /></td></tr>
<tr><td>TXTCMPID</td><td><tt:TTtext ID="TXTCMPID" runat="server" /> <asp:TextBox ID="DTXTCMPID" runat="server" /></td></tr>
<tr><td>TXTRECEIPT</td><td><tt:TTtext ID="TXTRECEIPT" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTBRDID" runat="server" /></td><td><tt:TTtext ID="TXTBRDID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNTotalChequeAmount" runat="server" /></td><td><tt:TTtext ID="TTNTotalChequeAmount" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTNToChequeNo" runat="server" /></td><td><tt:TTtext ID="TTNToChequeNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTBRID_BRS_tInstrAcctLink" runat="server" /></td><td><tt:TTtext ID="TXTBRID_BRS_tInstrAcctLink" runat="server" /></td></tr>
<tr><td>DTXTCMPID1</td><td><asp:TextBox ID="DTXTCMPID1" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTPRDID" runat="server" /></td><td><tt:TTtext ID="TXTPRDID" runat="server" /> <asp:TextBox ID="DTXTPRDID" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAcctID" runat="server" /></td><td><tt:TTtext ID="TXTAcctID" runat="server" /></td></tr>
<tr><td>DXTAcctID</td><td><asp:TextBox ID="DXTAcctID" runat="server" /></td></tr>
<tr><td>TXTInstrNo</td><td><tt:TTtext ID="TXTInstrNo" runat="server" /></td></tr>
<tr><td>TXTBankName</td><td><tt:TTtext ID="TXTBankName" runat="server" /></td></tr>
<tr><td>TXTDraweeBr</td><td><tt:TTtext ID="TXTDraweeBr" runat="server" /></td></tr>
<tr><td>TXTMICRNO</td><td><tt:TTtext ID="TXTMICRNO" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTChequeNo" runat="server" /></td><td><tt:TTtext ID="TXTChequeNo" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTAmount" runat="server" /></td><td><tt:TTtext ID="TXTAmount" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTBankName_SAM_tPDC" runat="server" /></td><td><tt:TTtext ID="TXTBankName_SAM_tPDC" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTXTDraweeBranch" runat="server" /></td><td><tt:TTtext ID="TXTDraweeBranch" runat="server" /></td></tr>
<tr><td>TextBox1</td><td><asp:TextBox ID="TextBox1" runat="server" /></td></tr>
<tr><td>TextBox2</td><td><asp:TextBox ID="TextBox2" runat="server" /></td></tr>
<tr><td><asp:Label ID="LCBOChequesubmission" runat="server" /></td><td><asp:DropDownList ID="CBOChequesubmission" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
<tr><td><asp:Label ID="LTTDChequeDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDChequeDt" runat="server" /></td></tr>
<tr><td><asp:Label ID="LTTDProcessDt_TEXT" runat="server" /></td><td><dt:TTDateWeb ID="TTDProcessDt" runat="server" /></td></tr>
<tr><td>datagrid1</td><td><asp:DataGrid ID="datagrid1" runat="server" AutoGenerateColumns="false" AllowPaging="true" PageSize="5"><Columns><asp:BoundColumn DataField="AcctID" HeaderText="Account ID" /><asp:BoundColumn DataField="ChequeNo" HeaderText="Cheque No" /><asp:BoundColumn DataField="ChequeDt" HeaderText="Cheque Date" /><asp:BoundColumn DataField="CmpId" HeaderText="Company ID" /><asp:TemplateColumn HeaderText="Company"><ItemTemplate><asp:DropDownList ID="LBLChequesubmission" runat="server" OnSelectedIndexChanged="companyid" /></ItemTemplate></asp:TemplateColumn><asp:BoundColumn DataField="Amount" HeaderText="Amount" /><asp:BoundColumn DataField="BankName" HeaderText="Bank" /><asp:BoundColumn DataField="DraweeBranch" HeaderText="Drawee Branch" /><asp:BoundColumn DataField="Chequesubmission" HeaderText="Submission" /><asp:BoundColumn DataField="BRDID" HeaderText="BRDID" /><asp:ButtonColumn CommandName="Update" Text="Update" /></Columns></asp:DataGrid></td></tr>
<tr><td>CBOChequeType</td><td><asp:DropDownList ID="CBOChequeType" runat="server"><asp:ListItem Value=""></asp:ListItem></asp:DropDownList></td></tr>
</table></div>
<div><input type="hidden" id="HdnStrTag" runat="server" /> <asp:Button ID="BtnAddToGrd" runat="server" Text="Add to Grid" /> <asp:Button ID="Button1" runat="server" Text="Page Size" /> <asp:Button ID="Button2" runat="server" Text="Go to Page" /> <asp:Label ID="Label3" runat="server" /> <asp:Button ID="Button3" runat="server" Text="Update" /> <input type="hidden" id="HDN_HDU_PK_ID" runat="server" /> <input type="hidden" id="HDN_URL" runat="server" /> <input type="hidden" id="Hdnxml" runat="server" /> <input type="button" id="btnToolHidden" runat="server" style="display:none" /> <input type="button" id="btnGHUHidden" runat="server" style="display:none" /> <input type="button" id="btnHdnErrMsg" runat="server" style="display:none" /> <input type="hidden" id="HdnErrMsgTxt" runat="server" /> <input type="hidden" id="HdnMenuID" runat="server" /> <input type="hidden" id="HdnScreenID" runat="server" /> <input type="hidden" id="HdnErrMsgvalue" runat="server" /> <input type="hidden" id="PrevToolTxt" runat="server" /> <input type="button" id="btnHidden" runat="server" style="display:none" /> <input type="hidden" id="HdnPageQryStrVal" runat="server" /> <input type="hidden" id="HdnScrType" runat="server" /> <input type="hidden" id="ToolTxt" runat="server" /> <input type="hidden" id="HDNDynTlBrChange" runat="server" /> <input type="hidden" id="HDNDisableAll" runat="server" /></div>
<table><tr><td id="sbUsrPnl" runat="server"></td><td id="sbDatePnl" runat="server"></td><td id="sbModifiedBy" runat="server"></td><td id="sbModifiedDate" runat="server"></td><td id="sbRecStatus" runat="server"></td><td id="sbRecModifiedStatus" runat="server"></td></tr></table>
</form>
</body>
</html>
