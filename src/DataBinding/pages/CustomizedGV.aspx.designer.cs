namespace Databinding.pages
{
    public partial class CustomizedGV
    {
        protected global::System.Web.UI.HtmlControls.HtmlForm form1;
        protected global::System.Web.UI.ScriptManager ScriptManager1;
        protected global::System.Web.UI.UpdatePanel UpdatePanel1;
        protected global::System.Web.UI.WebControls.ValidationSummary ValidationSummary1;
        protected global::System.Web.UI.WebControls.GridView gvPlayers;
        protected global::System.Web.UI.WebControls.SqlDataSource dsSqlPlayers;
        protected global::System.Web.UI.WebControls.TextBox txtMsg;
    }
}
