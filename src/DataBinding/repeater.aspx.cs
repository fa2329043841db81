namespace databinding
{
	using System;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using System.Data;
	using System.Data.SqlClient;

	/// <summary>
	///		Summary description for repeater.
	/// </summary>
	public class repeater : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.Repeater Repeater1;
		protected System.Web.UI.WebControls.Label Label2;
		protected System.Web.UI.WebControls.LinkButton Linkbutton1;
		protected System.Web.UI.WebControls.TextBox tbEmpID;

		private void Page_Load(object sender, System.EventArgs e)
		{
		}

		public void OnSearch(Object sender, EventArgs e)
		{
			int nEmpID;
			if (!Int32.TryParse(tbEmpID.Text, out nEmpID))
				return;
			DataSet ds = DataHelper.GetDataSet("SELECT employeeid, firstName, lastname FROM Employees WHERE employeeid >=" + nEmpID.ToString(), "emp");
			Repeater1.DataSource = ds.Tables["emp"].DefaultView;
			Repeater1.DataBind();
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
		///		Required method for Designer support - do not modify
		///		the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion
	}
}
