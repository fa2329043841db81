namespace databinding.datagrid
{
	using System;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using System.Data;
	using System.Data.SqlClient;

	/// <summary>
	/// Summary description for HyperLinks.
	/// </summary>
	public class Hyperlinks : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.Label Label1;
		protected System.Web.UI.WebControls.Label lblURL;
		protected System.Web.UI.WebControls.Label Label2;
		protected System.Web.UI.WebControls.TextBox txtConn;
		protected System.Web.UI.WebControls.Label Label3;
		protected System.Web.UI.WebControls.TextBox txtCommand;
		protected System.Web.UI.WebControls.LinkButton btnLoad;
		protected System.Web.UI.WebControls.DataGrid grid;

		public void OnLoadData(Object sender, EventArgs e)
		{
			DataSet ds = DataHelper.GetDataSet(txtCommand.Text, "MyTable");

			grid.DataSource = ds.Tables["MyTable"];
			grid.DataBind();
		}

		private void Page_Load(object sender, System.EventArgs e)
		{
			lblURL.Text = Server.HtmlEncode(Request.Url.ToString()) + "<hr>";
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion
	}
}
