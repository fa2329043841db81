using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Data;
using System.Data.SqlClient;

namespace databinding
{
	/// <summary>
	/// Summary description for MyPage.
	/// </summary>
	public class MyPage : System.Web.UI.Page
	{
		protected SuperGrid grid;
		protected System.Web.UI.WebControls.Label	lblMsg;
		protected System.Web.UI.WebControls.LinkButton lnkSelect;
		protected System.Web.UI.WebControls.TextBox txtCondition;

		protected override void OnLoad(EventArgs e)
		{
			if (IsPostBack == false)
			{
				// Load data from source
				DataFromSourceToMemory("MyDataSet");

				lblMsg.Text = grid.RowSelectFilter;
				// Update the grid interface
				UpdateDataView();
			}
		}

		/// <summary>
		/// Loads data from mass storage to memory using the specified session variable
		/// </summary>
		private void DataFromSourceToMemory(string strDataSessionName)
		{
			DataSet ds = PhysicalDataRead();

			// Next command puts that in the session state
			Session[strDataSessionName] = ds;
		}

		
		/// <summary>
		/// Physically read data from the database
		/// </summary>
		private DataSet PhysicalDataRead()
		{
			DataSet ds = DataHelper.GetDataSet("SELECT * FROM Employees", "MyTable");
			return ds;
		}


		public void UpdateView(Object sender, EventArgs e)
		{
			UpdateDataView();
		}
		
		public void OnSelect(Object sender, EventArgs e)
		{
			grid.RowSelectFilter = txtCondition.Text;
			lblMsg.Text = Server.HtmlEncode(grid.RowSelectFilter);
			UpdateDataView();
		}

			
		
		/// <summary>
		/// Set up the DataGrid control
		/// </summary>
		public void UpdateDataView()
		{
			DataSet ds = PhysicalDataRead();
			DataView dv = ds.Tables["MyTable"].DefaultView;			

			// Place the current sort expression in the current view's Sort 
			// member, and rebind the data.
			//
			dv.Sort = grid.SortExpression;

			grid.DataSource = dv;
			grid.DataBind();
		}



		#region Web Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
		}
		#endregion
	}
}
