/*
 * Browses employees one record at a time, keeping them in session state. The first load, or a
 * postback that finds the session data missing, stores the table, a current index of 0 and the
 * last index. Forward and Back move the index within 0 to RecordCount and rebind. GetBoundData,
 * called from binding expressions, reads one field of the current row.
 */
namespace dbdemo
{
	using System;
	using System.Data;
	using System.Data.SqlClient;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;

	/// <summary>
	///		Summary description for Form1.
	/// </summary>
	public class Form1 : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.TextBox txtFName;
		protected System.Web.UI.WebControls.TextBox txtLName;
		protected System.Web.UI.WebControls.TextBox txtID;
		protected System.Web.UI.WebControls.Label Label2;
		protected System.Web.UI.WebControls.Label Label3;
		protected System.Web.UI.WebControls.Label Label4;
		protected System.Web.UI.WebControls.LinkButton Linkbutton1;
		protected System.Web.UI.WebControls.LinkButton Linkbutton2;

		private void Page_Load(object sender, System.EventArgs e)
		{
			if (IsPostBack == false || Session["MyData"] == null)
			{
				DataSet ds = databinding.DataHelper.GetDataSet("SELECT employeeid, firstname, lastname FROM Employees", "EmpTable");

				Session["MyData"] = ds.Tables["EmpTable"];
				Session["CurrentRecord"] = 0;
				// Stores the last valid index, not the count: 9 rows store 8, and an empty table
				// stores -1, which stops Forward from ever moving.
				Session["RecordCount"] = ds.Tables["EmpTable"].Rows.Count - 1;
			}
			
			// Binds on every load. Forward and Back bind again after moving the index, so the last
			// binding shows the new record.
			Refresh();
		}


		public string GetBoundData(string fieldName) 
		{
			string boundValue = "";
			try
			{
				DataTable dt = (DataTable) Session["MyData"];
				int i = (int) Session["CurrentRecord"];
				boundValue = dt.Rows[i][fieldName].ToString();
			}
			catch { }
			// Returns an empty string when the session entries are gone, the index is out of range
			// or the field name does not exist.
			return boundValue;
		}


		public void Forward(Object sender, EventArgs e)
		{
			try
			{
				int nCurrent = (int) Session["CurrentRecord"];
				int nCount = (int) Session["RecordCount"];

				// With RecordCount 8, the index rises one step per click up to 8, and later clicks
				// do nothing.
				if (nCurrent < nCount) 
				{
					nCurrent ++;
					Session["CurrentRecord"] = nCurrent;
					Refresh();
				}
			}
			catch {}
		}

		public void Back(Object sender, EventArgs e)
		{
			try
			{
				int nCurrent = (int) Session["CurrentRecord"];
				if (nCurrent > 0) 
				{
					nCurrent --;
					Session["CurrentRecord"] = nCurrent;
					Refresh();
				}
			}
			catch {}
		}

		public void Refresh()
		{
			this.Page.DataBind();
		}


		 #region Web Form Designer generated code
        override protected void OnInit(EventArgs e)
        {
            //
            // CODEGEN: This call is required by the ASP.NET Web Form Designer.
            //
            InitializeComponent();
			// The only place in the class that wires Page_Load, since InitializeComponent only
			// sets the ID.
			this.Load += new System.EventHandler(this.Page_Load);
            base.OnInit(e);
        }
        
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {    
            this.ID = "Form1";
        }
        #endregion
	}
}
