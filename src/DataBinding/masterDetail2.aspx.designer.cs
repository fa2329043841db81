namespace Databinding
{
    public partial class masterDetail2
    {
        protected global::System.Web.UI.HtmlControls.HtmlForm form1;
        protected global::System.Web.UI.ScriptManager ScriptManager1;
        protected global::System.Web.UI.UpdatePanel UpdatePanel1;
        protected global::System.Web.UI.WebControls.DropDownList ddTeams;
        protected global::System.Web.UI.WebControls.Button btnAdvancedFiltering;
        protected global::System.Web.UI.WebControls.RadioButtonList rblFilter;
        protected global::System.Web.UI.WebControls.TextBox txtFilter;
        protected global::System.Web.UI.WebControls.SqlDataSource dsTeams;
        protected global::System.Web.UI.WebControls.GridView gvPlayers;
        protected global::System.Web.UI.WebControls.TextBox txtMsg;
        protected global::System.Web.UI.WebControls.SqlDataSource dsPlayers;
    }
}
