/*
 * Keeps the players data source's filter expression in session state so that it survives
 * postbacks, and applies it again on every load. The team drop-down sets either a single-team
 * filter or the blank value. The advanced button resets the drop-down and takes the radio choice
 * or the custom text.
 */
using System;
using System.Data.SqlClient;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Databinding
{
    public partial class masterDetail2 : System.Web.UI.Page
    {
        /// <summary>
        /// Stored under the "Filter" session key. It reads as null until the first non-postback
        /// load sets it.
        /// </summary>
        private string FilterByTeamExpression
        {
            get
            {
                return (string)Session["Filter"];
            }
            set
            {
                Session["Filter"] = value;
            }
        }

        protected void Page_Load(object sender, EventArgs e)
        {
            // On a first visit this resets any earlier filter to the single space that team choice
            // 0 also uses.
            if (!Page.IsPostBack)
                FilterByTeamExpression = " ";
            // Applied on every request, so postbacks that don't change the filter still use the
            // stored one.
            dsPlayers.FilterExpression = FilterByTeamExpression;
        }

        protected void ddTeams_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Convert.ToInt32 throws if the selected value is not numeric. For example, a value of
            // 3 yields "TeamID=3".
            int i = Convert.ToInt32(ddTeams.SelectedValue);
            if (i == 0)
            {
                FilterByTeamExpression = " ";
            }
            else
            {
                FilterByTeamExpression = "TeamID=" + i.ToString ();
            }
            dsPlayers.FilterExpression = FilterByTeamExpression;
        }

        protected void btnAdvancedFiltering_Click(object sender, EventArgs e)
        {
            // Moving the drop-down back to its first item keeps it from showing a team that the
            // advanced filter doesn't match.
            ddTeams.SelectedIndex = 0;
            // The custom text is passed through unchanged as the filter expression.
            if (rblFilter.SelectedValue.Equals("Custom"))
                FilterByTeamExpression = txtFilter.Text;
            else
                FilterByTeamExpression = rblFilter.SelectedValue;
            dsPlayers.FilterExpression = FilterByTeamExpression;
        }
    }
}
