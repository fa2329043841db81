<%@ Page Language="C#" AutoEventWireup="false" Inherits="databinding.repeater" %>
<html>
<head><title>Repeater</title></head>
<body>
  <form id="Form1" runat="server">
    <asp:Label id="Label2" runat="server" Text="Employees from ID" />
    <asp:TextBox id="tbEmpID" runat="server" />
    <asp:LinkButton id="Linkbutton1" runat="server" Text="Search" OnClick="OnSearch" />
    <asp:Repeater id="Repeater1" runat="server">
      <HeaderTemplate><table></HeaderTemplate>
      <ItemTemplate>
        <tr><td><%# DataBinder.Eval(Container.DataItem, "employeeid") %></td>
          <td><%# DataBinder.Eval(Container.DataItem, "firstName") %></td>
          <td><%# DataBinder.Eval(Container.DataItem, "lastname") %></td></tr>
      </ItemTemplate>
      <FooterTemplate></table></FooterTemplate>
    </asp:Repeater>
  </form>
</body>
</html>
