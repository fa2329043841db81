<%@ Page Language="C#" AutoEventWireup="false" Inherits="dbdemo.Form1" %>
<html>
<head><title>Employees</title></head>
<body>
  <form id="Form1" runat="server">
    <asp:Label id="Label2" runat="server" Text="First name" />
    <asp:TextBox id="txtFName" runat="server" Text='<%# GetBoundData("firstname") %>' /><br>
    <asp:Label id="Label3" runat="server" Text="Last name" />
    <asp:TextBox id="txtLName" runat="server" Text='<%# GetBoundData("lastname") %>' /><br>
    <asp:Label id="Label4" runat="server" Text="ID" />
    <asp:TextBox id="txtID" runat="server" Text='<%# GetBoundData("employeeid") %>' /><br>
    <asp:LinkButton id="Linkbutton1" runat="server" Text="Back" OnClick="Back" />
    <asp:LinkButton id="Linkbutton2" runat="server" Text="Forward" OnClick="Forward" />
  </form>
</body>
</html>
