namespace databinding.datagrid
{
	using System;
	using System.Text;
	using System.ComponentModel;
	using System.Web;
	using System.Web.SessionState;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using System.Data.SqlClient;

	/// <summary>
	///		Summary description for moreinfo.
	/// </summary>
	public class moreinfo : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.Label MoreInfo;

		public void GetMoreInfo(int nEmpID)
		{
			System.Data.SqlClient.SqlDataReader reader = DataHelper.GetDataReader("SELECT * FROM Employees WHERE employeeid = " + nEmpID.ToString());
			if (reader.Read())
				MoreInfo.Text = BuildMoreInfoText(reader);
			else
				MoreInfo.Text = "Neplatné ID.";
			reader.Close();
		}

		private string BuildMoreInfoText(System.Data.SqlClient.SqlDataReader dr)
		{
			System.Text.StringBuilder builder = new System.Text.StringBuilder();

			builder.Append("<b>");
			builder.Append(dr["employeeid"] + " - ");
			builder.Append(dr["lastname"] + ", " + dr["firstname"]);
			builder.Append("</b><br>");

			builder.Append(dr["title"] + "<hr>");
			builder.Append("<i>");
			builder.Append(dr["notes"]);
			builder.Append("</i>");

			return builder.ToString();
		}

		private void Page_Load(object sender, System.EventArgs e)
		{
			int nEmpID;
			Int32.TryParse(Request["id"], out nEmpID);
			if (nEmpID < 1)
			{
				Response.Write("Neplatné ID.");
				Response.End();
			}
			else
				GetMoreInfo(nEmpID);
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
