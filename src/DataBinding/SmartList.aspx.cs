/*
 * Lets the user list employees whose ID is at least the typed number and view one employee's
 * details. OnSearch queries the matching rows and binds them to the DataList. HandleSelection uses
 * the selected item's data key to read title, hire date, country and notes through a data reader,
 * then builds HTML into theLabel and shows the unselect button. RemoveSelection clears the
 * selection and restores the prompt.
 */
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
	///		Summary description for SmartList.
	/// </summary>
	public class SmartList : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.Label Label1;
		protected System.Web.UI.WebControls.Label Label2;
		protected System.Web.UI.WebControls.TextBox tbEmpID;
		protected System.Web.UI.WebControls.LinkButton LinkButton1;
		protected System.Web.UI.WebControls.DataList DataList1;
		protected System.Web.UI.WebControls.LinkButton btnUnselect;
		protected System.Web.UI.WebControls.Label theLabel;

		protected void HandleSelection(Object sender, EventArgs e)
		{
			// DataKeys holds one key per bound row. The cast needs that key to be a boxed int, and
			// SelectedIndex must point to a real row, or the indexer throws.
			int ID = (int) DataList1.DataKeys[DataList1.SelectedIndex];
			System.Data.SqlClient.SqlDataReader dr = DataHelper.GetDataReader("SELECT title, hiredate, country, notes FROM Employees WHERE employeeid = " + ID.ToString());
			try
			{
				// With no matching row the label and button stay as they were. The finally block
				// still closes the reader, and that also closes its connection, because
				// GetDataReader opened it with CloseConnection.
				if (!dr.Read())
					return;
				theLabel.Text = "<b>" + dr["title"] + "</b><br>";
				DateTime dt = System.Convert.ToDateTime(dr["hiredate"]);
				theLabel.Text += "Hired on " + dt.ToShortDateString() + " from " + dr["country"] + "<hr>";
				theLabel.Text += "<i>" + dr["Notes"] + "</i>";
				btnUnselect.Visible = true;
			}
			finally
			{
				dr.Close();
			}
		}

		protected void RemoveSelection(Object sender, EventArgs e)
		{
			// -1 means no item is selected. The detail text goes back to the same prompt that
			// OnSearch sets.
			DataList1.SelectedIndex = -1;
			theLabel.Text = "Click to read more.";
			btnUnselect.Visible = false;
		}

		public void OnSearch(Object sender, EventArgs e)
		{
			int nEmpID;
			// Non-numeric input returns before any query, so the list keeps its earlier items.
			if (!Int32.TryParse(tbEmpID.Text, out nEmpID))
				return;
			DataSet ds = DataHelper.GetDataSet("SELECT employeeid, firstname, lastname FROM Employees WHERE employeeid >=" + nEmpID.ToString(), "EmpTable");
			DataList1.DataSource = ds.Tables["EmpTable"].DefaultView;
			DataList1.DataBind();
			theLabel.Visible = true;
			theLabel.Text = "Click to read more.";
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
