<%@ Page Language="C#" AutoEventWireup="false" Inherits="databinding.datagrid.BoundColumns" %>
<html>
<head><title>Bound columns</title></head>
<body>
  <form id="Form1" runat="server">
    <asp:Label id="Label3" runat="server" Text="Command" />
    <asp:TextBox id="txtCommand" runat="server" Columns="60" Text="SELECT * FROM Employees" />
    <asp:CheckBox id="chkUseAuto" runat="server" Text="Generate all columns" />
    <asp:LinkButton id="btnLoad" runat="server" Text="Load" OnClick="OnLoadData" /><br>
    <asp:Label id="lblOutput" runat="server" />
    <asp:DataGrid id="grid" runat="server" AutoGenerateColumns="false">
      <Columns>
        <asp:BoundColumn DataField="employeeid" HeaderText="ID" />
        <asp:BoundColumn DataField="lastname" HeaderText="Last name" />
        <asp:BoundColumn DataField="firstname" HeaderText="First name" />
        <asp:BoundColumn DataField="title" HeaderText="Title" />
      </Columns>
    </asp:DataGrid>
  </form>
</body>
</html>
