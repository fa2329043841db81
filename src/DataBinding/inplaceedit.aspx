<%@ Page Language="C#" AutoEventWireup="false" Inherits="databinding.inplaceedit" %>
<html>
<head><title>In-place editing</title></head>
<body>
  <form id="Form1" runat="server">
    <asp:DataList id="DataList1" runat="server">
      <ItemTemplate>
        <asp:LinkButton runat="server" CommandName="edit" Text="Edit" />
        <%# DataBinder.Eval(Container.DataItem, "au_fname") %> <%# DataBinder.Eval(Container.DataItem, "au_lname") %>
      </ItemTemplate>
      <EditItemTemplate>
        <asp:Label id="lblID" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "au_id") %>' />
        <input id="txtFirst" runat="server" type="text" value='<%# DataBinder.Eval(Container.DataItem, "au_fname") %>' />
        <input id="txtLast" runat="server" type="text" value='<%# DataBinder.Eval(Container.DataItem, "au_lname") %>' />
        <asp:LinkButton runat="server" CommandName="update" Text="Update" />
        <asp:LinkButton runat="server" CommandName="cancel" Text="Cancel" />
      </EditItemTemplate>
    </asp:DataList>
  </form>
</body>
</html>
