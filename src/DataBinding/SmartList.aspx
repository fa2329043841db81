<%@ Page Language="C#" AutoEventWireup="false" Inherits="databinding.SmartList" %>
<html>
<head><title>SmartList</title></head>
<body>
  <form id="Form1" runat="server">
    <asp:Label id="Label1" runat="server" Text="Employees from ID" />
    <asp:TextBox id="tbEmpID" runat="server" />
    <asp:LinkButton id="LinkButton1" runat="server" Text="Search" OnClick="OnSearch" />
    <table><tr><td valign="top">
      <asp:DataList id="DataList1" runat="server" DataKeyField="employeeid" OnSelectedIndexChanged="HandleSelection">
        <ItemTemplate>
          <asp:LinkButton runat="server" CommandName="select"
            Text='<%# DataBinder.Eval(Container.DataItem, "lastname") + ", " + DataBinder.Eval(Container.DataItem, "firstname") %>' />
        </ItemTemplate>
      </asp:DataList>
    </td><td valign="top">
      <asp:Label id="Label2" runat="server" Text="Details" /><br>
      <asp:Label id="theLabel" runat="server" /><br>
      <asp:LinkButton id="btnUnselect" runat="server" Text="Unselect" Visible="false" OnClick="RemoveSelection" />
    </td></tr></table>
  </form>
</body>
</html>
