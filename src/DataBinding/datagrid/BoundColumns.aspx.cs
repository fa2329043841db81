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
	/// Summary description for BoundColumns.
	/// </summary>
	public class BoundColumns : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.Label Label3;
		protected System.Web.UI.WebControls.TextBox txtCommand;
		protected System.Web.UI.WebControls.CheckBox chkUseAuto;
		protected System.Web.UI.WebControls.LinkButton btnLoad;
		protected System.Web.UI.WebControls.Label lblOutput;
		protected System.Web.UI.WebControls.DataGrid grid;

		public void OnLoadData(Object sender, EventArgs e)
		{
			DataSet ds = DataHelper.GetDataSet(txtCommand.Text, "MyTable");

			grid.AutoGenerateColumns = chkUseAuto.Checked;
			if (chkUseAuto.Checked == true)
				grid.Columns.Clear();

			grid.DataSource = ds.Tables["MyTable"];
			grid.DataBind();
		}
		
		private void Page_Load(object sender, System.EventArgs e)
		{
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
