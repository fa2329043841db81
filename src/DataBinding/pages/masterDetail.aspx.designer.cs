namespace Databinding.pages
{
    public partial class masterDetail
    {
        protected global::System.Web.UI.HtmlControls.HtmlForm form1;
        protected global::System.Web.UI.ScriptManager ScriptManager1;
        protected global::System.Web.UI.UpdatePanel UpdatePanel1;
        protected global::System.Web.UI.WebControls.DropDownList ddTeams;
        protected global::System.Web.UI.WebControls.SqlDataSource dsSqlTeam;
        protected global::System.Web.UI.WebControls.GridView GridView1;
        protected global::System.Web.UI.WebControls.SqlDataSource dsSqlPlayers;
        protected global::System.Web.UI.WebControls.GridView gvTeans2;
        protected global::System.Web.UI.WebControls.GridView gvPlayers2;
        protected global::System.Web.UI.WebControls.SqlDataSource dsSqlPlayers2;
        protected global::System.Web.UI.WebControls.SqlDataSource dsSqlTeams2;
        protected global::System.Web.UI.WebControls.TextBox txtMsg;
    }
}
