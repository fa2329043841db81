<%@ Page Language="C#" AutoEventWireup="true" Inherits="Databinding.Default" %>
<html>
<head><title>Data binding</title></head>
<body>
  <form id="form1" runat="server">
    <h1>Data binding</h1>
    <ul>
      <li><a href="MyPage.aspx">SuperGrid</a></li>
      <li><a href="SmartList.aspx">Smart list</a></li>
      <li><a href="repeater.aspx">Repeater</a></li>
      <li><a href="listcontrols.aspx">List controls</a></li>
      <li><a href="inplaceedit.aspx">In-place editing</a></li>
      <li><a href="datagrid/BoundColumns.aspx">Bound columns</a></li>
      <li><a href="datagrid/Hyperlinks.aspx">Hyperlinks</a></li>
      <li><a href="masterDetail2.aspx">Filtering players</a></li>
      <li><a href="pages/masterDetail.aspx">Master and detail</a></li>
      <li><a href="pages/CustomizedGV.aspx">Customized GridView</a></li>
      <li><a href="pages/Deleting.aspx">Deleting</a></li>
      <li><a href="WebForm1.aspx">WebForm1</a></li>
    </ul>
  </form>
</body>
</html>
