<%@ Page Language="C#" AutoEventWireup="false" Inherits="databinding.datagrid.moreinfo" %>
<html>
<head><title>More info</title></head>
<body>
  <form id="Form1" runat="server">
    <asp:Label id="MoreInfo" runat="server" />
  </form>
</body>
</html>
