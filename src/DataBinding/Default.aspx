<%@ Page Language="C#" AutoEventWireup="true" Inherits="Databinding.Default" %>
<html>
<head><title>Data binding</title></head>
<body>
  <form id="form1" runat="server">
  </form>
</body>
</html>
