<%@ Page Language="C#" AutoEventWireup="false" Inherits="databinding.listcontrols" %>
<html>
<head><title>List controls</title></head>
<body>
  <form id="Form1" runat="server">
    <asp:Label id="Label1" runat="server" Text="Colour" />
    <asp:DropDownList id="DDlist1" runat="server" />
    <asp:Label id="StatusBar" runat="server" Text='<%# DDlist1.SelectedValue %>' /><br>
    <asp:Label id="Label2" runat="server" Text="Employee" />
    <asp:DropDownList id="EmpList" runat="server" />
    <asp:Label id="EmpID" runat="server" Text='<%# EmpList.SelectedValue %>' /><br>
    <asp:Label id="Label3" runat="server" Text="Suggest for a new position" />
    <asp:CheckBoxList id="cbEmployees" runat="server" />
    <asp:Label id="Label4" runat="server" Text="Suggest to fire" />
    <asp:RadioButtonList id="rbEmployees" runat="server" />
    <asp:LinkButton id="Linkbutton1" runat="server" Text="Suggest to the boss" OnClick="SuggestToTheBoss" /><br>
    New position: <asp:Label id="ForNewPosition" runat="server" /><br>
    To fire: <asp:Label id="ToFire" runat="server" />
  </form>
</body>
</html>
