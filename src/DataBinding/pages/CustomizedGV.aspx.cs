/*
 * Handles a players grid. When a row is selected, it collects that row's key, name cells, jersey
 * and level labels, and a hidden birth date into the message box. While no row is being edited,
 * data rows whose level label reads Beginner are painted blue with white text. ConvertDateToLevel
 * maps a birth date to a level from the player's age in days.
 */
using System;
using System.Data.SqlClient;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

using System.Drawing;

namespace Databinding.pages
{
    public partial class CustomizedGV : System.Web.UI.Page
    {
        protected void Page_Load(object sender, EventArgs e)
        {

        }

        protected void gvPlayers_SelectedIndexChanged(object sender, EventArgs e)
        {
            // PlayerID comes from DataKeys, so the grid must list PlayerID among its data key
            // names.
            int i = Convert.ToInt32 (gvPlayers.DataKeys[gvPlayers.SelectedIndex].Values["PlayerID"]);
            // Cells 2 and 3 hold the last and first names, so reordering the columns changes these
            // values.
            string LN = gvPlayers.SelectedRow.Cells[2].Text;
            string FN = gvPlayers.SelectedRow.Cells[3].Text;
            Label lJerseyN = (Label)gvPlayers.SelectedRow.FindControl("gvLblPNumber");
            // This throws a FormatException if the label text isn't a whole number.
            int j = Convert.ToInt32(lJerseyN.Text);
            Label lBD = (Label)gvPlayers.SelectedRow.FindControl("gvLblBDate");
            string l = lBD.Text;
            // The hidden field carries the raw birth date, because the gvLblBDate label holds the
            // level text.
            HiddenField hf = (HiddenField)gvPlayers.SelectedRow.FindControl("BDateHidden");
            DateTime dt = Convert.ToDateTime(hf.Value);


            string m = String.Format("PlayerID={0}, LName={1}, FName={2}, JerseyNum={3}, Level={4}, BDate={5}", i, LN, FN, j, l, dt.ToShortDateString());
            txtMsg.Text = m;
        }

        protected string ConvertDateToLevel(DateTime dt)
        {
            // The age counts whole days. 6570 is 18×365 and 8030 is 22×365, with leap days
            // ignored. For example, 7000 days gives Intermediate.
            TimeSpan ts = DateTime.Now - dt;
            int age = ts.Days;
            if (age < 6570) return "Beginner";
            else if (age < 8030) return "Intermediate";
            return "Advanced";
        }

        protected void gvPlayers_RowDataBound(object sender, GridViewRowEventArgs e)
        {
            // Colouring is skipped entirely while any row is in edit mode.
            if (gvPlayers.EditIndex == -1)
                if (e.Row.RowType == DataControlRowType.DataRow)
                {
                    // Sets the color of the row
                    Label lvl = (Label)e.Row.FindControl("gvLblBDate");
                    // This is an exact, case-sensitive match on the label text.
                    if (lvl.Text.Equals("Beginner"))
                    {
                        e.Row.BackColor = Color.Blue;
                        e.Row.ForeColor = Color.White;
                    }
                }
        }
    }
}
