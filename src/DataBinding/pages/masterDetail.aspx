<%@ Page Language="C#" AutoEventWireup="true" Inherits="Databinding.pages.masterDetail" %>
<html>
<head runat="server"><title>Master and detail</title></head>
<body>
  <form id="form1" runat="server">
    <asp:ScriptManager id="ScriptManager1" runat="server" />
    <asp:UpdatePanel id="UpdatePanel1" runat="server">
      <ContentTemplate>
        <asp:DropDownList id="ddTeams" runat="server" DataSourceID="dsSqlTeam" DataTextField="TeamName"
          DataValueField="TeamID" AutoPostBack="true" />
        <asp:GridView id="GridView1" runat="server" DataSourceID="dsSqlPlayers" />
        <asp:GridView id="gvTeans2" runat="server" DataSourceID="dsSqlTeams2" DataKeyNames="TeamID"
          AutoGenerateSelectButton="true" />
        <asp:GridView id="gvPlayers2" runat="server" DataSourceID="dsSqlPlayers2" />
        <asp:TextBox id="txtMsg" runat="server" />
      </ContentTemplate>
    </asp:UpdatePanel>
    <asp:SqlDataSource id="dsSqlTeam" runat="server" ConnectionString="<%$ ConnectionStrings:Sports %>"
      SelectCommand="SELECT TeamID, TeamName FROM Teams" />
    <asp:SqlDataSource id="dsSqlPlayers" runat="server" ConnectionString="<%$ ConnectionStrings:Sports %>"
      SelectCommand="SELECT PlayerID, LName, FName, PNumber FROM Players WHERE TeamID = @TeamID">
      <SelectParameters>
        <asp:ControlParameter Name="TeamID" ControlID="ddTeams" PropertyName="SelectedValue" Type="Int32" />
      </SelectParameters>
    </asp:SqlDataSource>
    <asp:SqlDataSource id="dsSqlTeams2" runat="server" ConnectionString="<%$ ConnectionStrings:Sports %>"
      SelectCommand="SELECT TeamID, TeamName FROM Teams" />
    <asp:SqlDataSource id="dsSqlPlayers2" runat="server" ConnectionString="<%$ ConnectionStrings:Sports %>"
      SelectCommand="SELECT PlayerID, LName, FName, PNumber FROM Players WHERE TeamID = @TeamID">
      <SelectParameters>
        <asp:ControlParameter Name="TeamID" ControlID="gvTeans2" PropertyName="SelectedValue" Type="Int32" />
      </SelectParameters>
    </asp:SqlDataSource>
  </form>
</body>
</html>
