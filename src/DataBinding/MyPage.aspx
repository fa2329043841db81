<%@ Page Language="C#" Inherits="databinding.MyPage" %>
<%@ Register TagPrefix="dh" Namespace="databinding" Assembly="DataBinding" %>
<html>
<head><title>SuperGrid</title></head>
<body>
  <form id="Form1" runat="server">
    <dh:SuperGrid id="grid" runat="server" AutoGenerateColumns="false" OnUpdateView="UpdateView">
      <Columns>
        <asp:BoundColumn DataField="employeeid" HeaderText="ID" SortExpression="employeeid" />
        <asp:BoundColumn DataField="lastname" HeaderText="Last name" SortExpression="lastname" />
        <asp:BoundColumn DataField="firstname" HeaderText="First name" SortExpression="firstname" />
        <asp:BoundColumn DataField="title" HeaderText="Title" SortExpression="title" />
        <asp:BoundColumn DataField="country" HeaderText="Country" SortExpression="country" />
      </Columns>
    </dh:SuperGrid>
    <p>Select rows where <asp:TextBox id="txtCondition" runat="server" />
      <asp:LinkButton id="lnkSelect" runat="server" Text="Select" OnClick="OnSelect" /></p>
    <asp:Label id="lblMsg" runat="server" />
  </form>
</body>
</html>
