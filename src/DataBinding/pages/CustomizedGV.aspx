<%@ Page Language="C#" AutoEventWireup="true" Inherits="Databinding.pages.CustomizedGV" %>
<html>
<head runat="server"><title>Customized GridView</title></head>
<body>
  <form id="form1" runat="server">
    <asp:ScriptManager id="ScriptManager1" runat="server" />
    <asp:UpdatePanel id="UpdatePanel1" runat="server">
      <ContentTemplate>
        <asp:ValidationSummary id="ValidationSummary1" runat="server" />
        <asp:GridView id="gvPlayers" runat="server" DataSourceID="dsSqlPlayers" DataKeyNames="PlayerID"
          AutoGenerateColumns="false" OnSelectedIndexChanged="gvPlayers_SelectedIndexChanged" OnRowDataBound="gvPlayers_RowDataBound">
          <Columns>
            <asp:CommandField ShowSelectButton="true" />
            <asp:CommandField ShowEditButton="true" />
            <asp:BoundField DataField="LName" HeaderText="Last name" />
            <asp:BoundField DataField="FName" HeaderText="First name" />
            <asp:TemplateField HeaderText="Number">
              <ItemTemplate><asp:Label id="gvLblPNumber" runat="server" Text='<%# Eval("PNumber") %>' /></ItemTemplate>
              <EditItemTemplate>
                <asp:TextBox id="gvTxtPNumber" runat="server" Text='<%# Bind("PNumber") %>' />
                <asp:RequiredFieldValidator runat="server" ControlToValidate="gvTxtPNumber" ErrorMessage="The number is required." Text="*" />
                <asp:RangeValidator runat="server" ControlToValidate="gvTxtPNumber" Type="Integer" MinimumValue="1" MaximumValue="99"
                  ErrorMessage="The number must be from 1 to 99." Text="*" />
              </EditItemTemplate>
            </asp:TemplateField>
            <asp:TemplateField HeaderText="Level">
              <ItemTemplate>
                <asp:Label id="gvLblBDate" runat="server" Text='<%# ConvertDateToLevel((DateTime)Eval("BDate")) %>' />
                <asp:HiddenField id="BDateHidden" runat="server" Value='<%# Eval("BDate") %>' />
              </ItemTemplate>
            </asp:TemplateField>
          </Columns>
        </asp:GridView>
        <asp:TextBox id="txtMsg" runat="server" Columns="100" />
      </ContentTemplate>
    </asp:UpdatePanel>
    <asp:SqlDataSource id="dsSqlPlayers" runat="server" ConnectionString="<%$ ConnectionStrings:Sports %>"
      SelectCommand="SELECT PlayerID, LName, FName, PNumber, BDate FROM Players"
      UpdateCommand="UPDATE Players SET LName = @LName, FName = @FName, PNumber = @PNumber WHERE PlayerID = @PlayerID" />
  </form>
</body>
</html>
