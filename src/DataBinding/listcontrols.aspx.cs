/*
 * Fills four list controls on the first load. A dropdown gets four fixed strings. The employee
 * query gains a computed display column, and one DataView of that table feeds the employee
 * dropdown, the checkbox list and the radio list. Page.DataBind runs on every request.
 * SuggestToTheBoss collects the checked names into ForNewPosition, bolds those items and copies
 * the radio selection into ToFire.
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
	using System.Collections;

	/// <summary>
	///		Summary description for listcontrols.
	/// </summary>
	public class listcontrols : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.DropDownList DDlist1;
		protected System.Web.UI.WebControls.DropDownList EmpList;
		protected System.Web.UI.WebControls.Label EmpID;
		protected System.Web.UI.WebControls.Label StatusBar;
		protected System.Web.UI.WebControls.Label ForNewPosition;
		protected System.Web.UI.WebControls.Label ToFire;
		protected System.Web.UI.WebControls.RadioButtonList rbEmployees;
		protected System.Web.UI.WebControls.Label Label1;
		protected System.Web.UI.WebControls.Label Label2;
		protected System.Web.UI.WebControls.LinkButton Linkbutton1;
		protected System.Web.UI.WebControls.Label Label3;
		protected System.Web.UI.WebControls.Label Label4;
		protected System.Web.UI.WebControls.CheckBoxList cbEmployees;

		private void Page_Load(object sender, System.EventArgs e)
		{
			if (!this.Page.IsPostBack)
			{
				ArrayList list1 = new ArrayList();
				list1.Add("Modrá");
				list1.Add("Zelená");
				list1.Add("Cervená");
				list1.Add("Biela");

				DDlist1.DataSource = list1;

				//
				// DataSet filling and binding
				//
				DataSet ds = DataHelper.GetDataSet("SELECT employeeid, firstName, lastname FROM Employees", "emp");
				DataTable dt = ds.Tables["emp"];
				// An expression column is computed per row: lastname "X" with firstname "Y" yields
				// "X, Y". It backs EmpList's display text.
				dt.Columns.Add("EmployeeName", typeof(System.String), "lastname + ', ' + firstname");

				// DefaultView of the same table, so the computed EmployeeName column is visible to
				// every list bound to it.
				DataView dv = ds.Tables["emp"].DefaultView;

				EmpList.DataSource = dv;
				EmpList.DataTextField = "EmployeeName";
				EmpList.DataValueField = "employeeid";

				cbEmployees.DataSource = dv;
				cbEmployees.DataTextField = "lastname";

				rbEmployees.DataSource = dv;
				rbEmployees.DataTextField = "lastname";
			}
			// Runs on postbacks too, but there the data sources above are not assigned in that
			// request.
			this.Page.DataBind();
		}

		public void SuggestToTheBoss(Object Sender, EventArgs e)
		{
			ForNewPosition.Text = "";
			foreach (ListItem li in cbEmployees.Items)
			{
				string sName = li.Text;
				// Strips the bold wrapper a previous call added, so tags never nest. For example,
				// "<b>X</b>" loses its first 3 characters to give "X</b>", then its last 4 to give
				// "X".
				if (sName.StartsWith("<b>"))
					sName = sName.Remove(0, 3);
				if (sName.EndsWith("</b>"))
					sName = sName.Remove(sName.Length-4, 4);
				li.Text = sName;

				if (li.Selected) 
				{
					// Each checked name is followed by ", ", so the text ends with a separator.
					// With nothing checked the label stays empty.
					ForNewPosition.Text += sName + ", ";
					li.Text = "<b>" + sName + "</b>";
				}
			}

			// SelectedItem is null when no radio item is chosen. The resulting exception is
			// swallowed and ToFire keeps its previous text.
			try 
			{
				// Handle selection available only for single items in the list
				ToFire.Text = rbEmployees.SelectedItem.Text;
			}
			catch
			{
			}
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
