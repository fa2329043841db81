using System;
using System.Data.SqlClient;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Databinding.pages
{
    public partial class Deleting : System.Web.UI.Page
    {
        protected void Page_Load(object sender, EventArgs e)
        {

        }

        protected void gvPlayers_SelectedIndexChanged(object sender, EventArgs e)
        {

            int i = Convert.ToInt32(gvPlayers.SelectedRow.Cells[2].Text);
            string LN = gvPlayers.SelectedRow.Cells[3].Text;
            string FN = gvPlayers.SelectedRow.Cells[4].Text;
            int j = Convert.ToInt32(gvPlayers.SelectedRow.Cells[5].Text);
            DateTime dt = Convert.ToDateTime(gvPlayers.SelectedRow.Cells[6].Text);


            string m = String.Format("PlayerID={0}, LName={1}, FName={2}, JerseyNum={3}, BDate={4}", i, LN, FN, j, dt.ToShortDateString());
            txtMsg.Text = m;

        }

        protected void gvPatients_RowDeleted(object sender, GridViewDeletedEventArgs e)
        {

            // if Exception does not exist in GridView, then notify the user that record was deleted
            if (e.Exception == null)
            {
                lblDeleteError.Text = "Record deleted";
            }
            else
            {
                // notify the user that the record cannot be deleted
                lblDeleteError.Text = "Patient can't be deleted. Visits and/or Prescriptions exist.";
                // mark the exception as handled in order to reset the exception
                e.ExceptionHandled = true;
            }

            lblDeleteError.Visible = true;

        }

    }
}
