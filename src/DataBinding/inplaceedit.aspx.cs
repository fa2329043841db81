/*
 * Edits authors in place inside a DataList. The first load binds every row. Edit sets
 * EditItemIndex to the clicked item and Cancel resets it to -1, and each then rebinds so the item
 * switches template. Update reads the first-name and last-name inputs and the ID label from the
 * edited item, writes them with a parameterized UPDATE, leaves edit mode and rebinds.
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
	///		Summary description for inplaceedit.
	/// </summary>
	public class inplaceedit : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.DataList DataList1;

		private void Page_Load(object sender, System.EventArgs e)
		{
			// Postbacks skip the query here. Each command handler below rebinds itself after
			// changing EditItemIndex.
			if (! this.Page.IsPostBack) 
			{
				FillDataList();
			}
		}

		public void FillDataList()
		{
			DataSet ds = DataHelper.GetDataSet("select * from pubs.dbo.authors", "Authors");

			DataList1.DataSource = ds.Tables["Authors"].DefaultView;
			DataList1.DataBind();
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
			this.DataList1.CancelCommand += new System.Web.UI.WebControls.DataListCommandEventHandler(this.DataList1_CancelCommand);
			this.DataList1.EditCommand += new System.Web.UI.WebControls.DataListCommandEventHandler(this.DataList1_EditCommand);
			this.DataList1.UpdateCommand += new System.Web.UI.WebControls.DataListCommandEventHandler(this.DataList1_UpdateCommand);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private void DataList1_CancelCommand(object source, System.Web.UI.WebControls.DataListCommandEventArgs e)
		{
			DataList1.EditItemIndex = -1;
			FillDataList();
		}

		private void DataList1_EditCommand(object source, System.Web.UI.WebControls.DataListCommandEventArgs e)
		{
			// A new EditItemIndex only shows after the next DataBind, which is why FillDataList
			// follows each change.
			DataList1.EditItemIndex = e.Item.ItemIndex;
			FillDataList();
		}

		public void SaveRecordToDatabase(string id, string first, string last) 
		{
			string statement = "update authors set au_fname = @f,au_lname = @l where au_id = @id";
			SqlConnection conn = new SqlConnection("server=(local);database=pubs;uid=demo");
			SqlCommand cm = new SqlCommand(statement, conn);
			conn.Open();
			cm.Parameters.Add("@id",id);
			cm.Parameters.Add("@f",first);
			cm.Parameters.Add("@l",last);
			// Open happens before the try, so a failed open has nothing to close. After that, the
			// finally closes the connection whether the update succeeds or throws.
			try
			{
				cm.ExecuteNonQuery();
			}
			finally
			{
				conn.Close();
			}
		}

		private void DataList1_UpdateCommand(object source, System.Web.UI.WebControls.DataListCommandEventArgs e)
		{
			HtmlInputText txf = (HtmlInputText) e.Item.FindControl("txtFirst");
			HtmlInputText txl = (HtmlInputText) e.Item.FindControl("txtLast");
			// FindControl searches only this item's controls and returns null when the ID is
			// absent, so the property reads below would then throw.
			Label label = (Label) e.Item.FindControl("lblID");
			SaveRecordToDatabase(label.Text, txf.Value ,txl.Value);
			DataList1.EditItemIndex = -1;
			FillDataList();
		}

	}
}
