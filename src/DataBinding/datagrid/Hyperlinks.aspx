<%@ Page Language="C#" AutoEventWireup="false" Inherits="databinding.datagrid.Hyperlinks" %>
<html>
<head><title>Hyperlinks</title></head>
<body>
  <form id="Form1" runat="server">
    <asp:Label id="Label1" runat="server" Text="URL" />
    <asp:Label id="lblURL" runat="server" />
    <asp:Label id="Label2" runat="server" Text="Connection" />
    <asp:TextBox id="txtConn" runat="server" Columns="60" /><br>
    <asp:Label id="Label3" runat="server" Text="Command" />
    <asp:TextBox id="txtCommand" runat="server" Columns="60" Text="SELECT * FROM Employees" />
    <asp:LinkButton id="btnLoad" runat="server" Text="Load" OnClick="OnLoadData" />
    <asp:DataGrid id="grid" runat="server" AutoGenerateColumns="false">
      <Columns>
        <asp:HyperLinkColumn DataTextField="lastname" DataNavigateUrlField="employeeid"
          DataNavigateUrlFormatString="moreinfo.aspx?id={0}" HeaderText="Last name" />
        <asp:BoundColumn DataField="firstname" HeaderText="First name" />
      </Columns>
    </asp:DataGrid>
  </form>
</body>
</html>
