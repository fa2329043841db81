namespace Databinding.pages
{
    public partial class Deleting
    {
        protected global::System.Web.UI.HtmlControls.HtmlForm form1;
        protected global::System.Web.UI.WebControls.SqlDataSource SqlDataSource1;
        protected global::System.Web.UI.WebControls.GridView gvPlayers;
        protected global::System.Web.UI.WebControls.SqlDataSource dsSqlPlayers;
        protected global::System.Web.UI.WebControls.GridView gvPatients;
        protected global::System.Web.UI.WebControls.Label lblDeleteError;
        protected global::System.Web.UI.WebControls.SqlDataSource dsSqlPatients;
        protected global::System.Web.UI.WebControls.TextBox txtMsg;
    }
}
