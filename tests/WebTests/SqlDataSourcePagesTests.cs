/*
 * Drives the SqlDataSource pages through Browser: filtering players by team and by a preset or
 * typed filter, a master-detail page, a customized GridView's row colours, selection and validated
 * edits, and a delete that is refused while related rows exist. A drop-down change is sent with
 * Post and an explicit __EVENTTARGET, as an auto-postback list would send it, while grid links go
 * through Click.
 */
using System.Text.RegularExpressions;
using Xunit;

public class SqlDataSourcePagesTests
{
    readonly Browser browser = new Browser();

    [Fact]
    public void MasterDetail2FiltersPlayers()
    {
        browser.Get("DataBinding/masterDetail2.aspx");
        Assert.Contains("<option value=\"0\">All teams</option>", browser.Html);
        // ddTeams appears twice, first as the postback target and then as the chosen value; 0 is
        // the All teams entry.
        browser.Post("__EVENTTARGET", "ddTeams", "ddTeams", "2");
        Assert.Contains("Davis", browser.Html);
        Assert.Contains("Evans", browser.Html);
        Assert.DoesNotContain("Adams", browser.Html);
        browser.Post("__EVENTTARGET", "ddTeams", "ddTeams", "0");
        Assert.Contains("Adams", browser.Html);
        Assert.Contains("Grant", browser.Html);
        // Passing the button's name and value clicks it, since Post leaves submit inputs out.
        browser.Post("rblFilter", "PNumber < 10", "btnAdvancedFiltering", "Filter");
        Assert.Contains("Foster", browser.Html);
        Assert.DoesNotContain("Baker", browser.Html);
        browser.Post("rblFilter", "Custom", "txtFilter", "PNumber > 20", "btnAdvancedFiltering", "Filter");
        Assert.Contains("Clark", browser.Html);
        Assert.Contains("Grant", browser.Html);
        Assert.DoesNotContain("Adams", browser.Html);
    }

    [Fact]
    public void MasterDetailListsTheChosenTeamsPlayers()
    {
        browser.Get("DataBinding/pages/masterDetail.aspx");
        Assert.Contains("Clark", browser.Html);
        Assert.DoesNotContain("Grant", browser.Html);
        browser.Post("__EVENTTARGET", "ddTeams", "ddTeams", "3");
        Assert.Contains("Grant", browser.Html);
        Assert.DoesNotContain("Clark", browser.Html);
        Assert.DoesNotContain("Evans", browser.Html);
        browser.Click("Select", 1);
        Assert.Contains("Evans", browser.Html);
    }

    [Fact]
    public void CustomizedGridViewShowsLevelsSelectsAndValidatesEdits()
    {
        browser.Get("DataBinding/pages/CustomizedGV.aspx");
        var blueRowOf = "<tr style=\"background-color:Blue;color:White;\">(?:(?!</tr>).)*";
        // Whitespace is collapsed because . in the row pattern does not match line breaks; the
        // pattern then looks only inside one blue row, stopping at its </tr>.
        var rows = Regex.Replace(browser.Html, "\\s+", " ");
        Assert.Matches(blueRowOf + "Clark", rows);
        Assert.DoesNotMatch(blueRowOf + "Adams", rows);
        browser.Click("Select", 0);
        Assert.Matches("value=\"PlayerID=1, LName=Adams, FName=Jack, JerseyNum=7, Level=Advanced, BDate=\\S*1990\"", browser.Html);

        browser.Click("Edit", 1);
        // 120 fails the 1 to 99 check, so a fresh Browser still sees the old 11; 12 passes and is
        // stored.
        browser.Click("Update", 0, "gvTxtPNumber", "120");
        Assert.Contains("The number must be from 1 to 99.", browser.Html);
        Assert.Contains("gvLblPNumber_1\">11</span>", new Browser().Get("DataBinding/pages/CustomizedGV.aspx"));
        browser.Click("Update", 0, "gvTxtPNumber", "12");
        Assert.Contains("gvLblPNumber_1\">12</span>", new Browser().Get("DataBinding/pages/CustomizedGV.aspx"));
    }

    [Fact]
    public void DeletingRefusesAPatientWithVisits()
    {
        browser.Get("DataBinding/pages/Deleting.aspx");
        browser.Click("Select", 3);
        Assert.Matches("value=\"PlayerID=4, LName=Davis, FName=Owen, JerseyNum=4, BDate=\\S*1995\"", browser.Html);
        // The eighth row's delete is refused because related rows exist, so that row stays; the
        // eleventh row's delete succeeds and the row disappears.
        browser.Click("Delete", 7);
        Assert.Contains("Patient can't be deleted. Visits and/or Prescriptions exist.", browser.Html);
        Assert.Contains("Horak", browser.Html);
        browser.Click("Delete", 10);
        Assert.Contains("Record deleted", browser.Html);
        Assert.DoesNotContain("Kovac", browser.Html);
    }
}
