<%@ Page Language="C#" AutoEventWireup="true" Inherits="Databinding.masterDetail2" %>
<html>
<head runat="server"><title>Filtering players</title></head>
<body>
  <form id="form1" runat="server">
    <asp:ScriptManager id="ScriptManager1" runat="server" />
    <asp:UpdatePanel id="UpdatePanel1" runat="server">
      <ContentTemplate>
        Team: <asp:DropDownList id="ddTeams" runat="server" DataSourceID="dsTeams" DataTextField="TeamName"
          DataValueField="TeamID" AppendDataBoundItems="true" AutoPostBack="true" OnSelectedIndexChanged="ddTeams_SelectedIndexChanged">
          <asp:ListItem Value="0" Text="All teams" />
        </asp:DropDownList>
        <asp:RadioButtonList id="rblFilter" runat="server">
          <asp:ListItem Value="PNumber &lt; 10" Text="Numbers below 10" />
          <asp:ListItem Value="BDate &lt; '2000-01-01'" Text="Born before 2000" />
          <asp:ListItem Value="Custom" Text="Custom" />
        </asp:RadioButtonList>
        <asp:TextBox id="txtFilter" runat="server" />
        <asp:Button id="btnAdvancedFiltering" runat="server" Text="Filter" OnClick="btnAdvancedFiltering_Click" />
        <asp:GridView id="gvPlayers" runat="server" DataSourceID="dsPlayers" />
        <asp:TextBox id="txtMsg" runat="server" />
      </ContentTemplate>
    </asp:UpdatePanel>
    <asp:SqlDataSource id="dsTeams" runat="server" ConnectionString="<%$ ConnectionStrings:Sports %>"
      SelectCommand="SELECT TeamID, TeamName FROM Teams" />
    <asp:SqlDataSource id="dsPlayers" runat="server" ConnectionString="<%$ ConnectionStrings:Sports %>"
      DataSourceMode="DataSet" SelectCommand="SELECT PlayerID, LName, FName, PNumber, BDate, TeamID FROM Players" />
  </form>
</body>
</html>
