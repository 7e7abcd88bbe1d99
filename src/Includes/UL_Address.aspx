<%@ Page Language="C#" AutoEventWireup="false" Inherits="WELNONO.UL_Address" %>
<html>
<head>
  <title>Address</title>
  <script type="text/javascript" src="/Includes/UL_Common.js"></script>
</head>
<body onload="FnAddressLoad()">
  <form id="form1" runat="server">
    <table id="tblAddress"></table>
    <input type="button" id="btnAddressOk" value="OK" onclick="FnAddressOk()" />
    <input type="button" id="btnAddressCancel" value="Cancel" onclick="window.close()" />
  </form>
</body>
</html>
