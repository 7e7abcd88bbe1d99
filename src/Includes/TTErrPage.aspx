<%@ Page Language="C#" Inherits="WELNONO.TTErrPage" %>
<html>
<head><title>Error</title></head>
<body>
  <form id="form1" runat="server">
    <h3>An error occurred</h3>
    <asp:Label ID="LblErrMsg" runat="server" />
  </form>
</body>
</html>
