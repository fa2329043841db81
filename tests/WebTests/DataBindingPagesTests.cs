/*
 * Drives the DataBinding pages of the running site through Browser: each test opens a page with
 * Get, clicks its postback links with chosen field values, and asserts on the returned HTML and
 * status code. The assertions rest on fixed rows of the site's database, such as names, ids, page
 * sizes and counts, so they break if that data changes. The one update is checked from a new
 * Browser, which carries no cookies or form state from the first.
 */
using System.Net;
using System.Text.RegularExpressions;
using Xunit;

public class DataBindingPagesTests
{
    /// <summary>
    /// xUnit builds a new instance for each test, so every test starts with a fresh Browser and no
    /// cookies.
    /// </summary>
    readonly Browser browser = new Browser();

    static int Count(string html, string pattern) => Regex.Matches(html, pattern).Count;

    [Fact]
    public void HomeAndWebForm1OpenWithTheApplicationClass()
    {
        Assert.Contains("id=\"form1\"", browser.Get("DataBinding/Default.aspx"));
        Assert.Equal(HttpStatusCode.OK, browser.Status);
        browser.Get("DataBinding/WebForm1.aspx");
        Assert.Equal(HttpStatusCode.OK, browser.Status);
        Assert.Contains("id=\"Form1\"", browser.Html);
    }

    [Fact]
    public void MyPagePagesSortsAndSelectsRows()
    {
        browser.Get("DataBinding/MyPage.aspx");
        browser.Click("Last name");
        Assert.True(browser.Html.IndexOf("Bauer") < browser.Html.IndexOf("Hudson"));
        Assert.DoesNotContain("Varga", browser.Html);
        Assert.Contains("\"Sorted by: lastname asc\"", browser.Html);
        // The first click on the header sorts ascending and puts marker 5 after it; the next click
        // reverses the order and shows marker 6.
        Assert.Contains(">Last name</a><span style=\"font-family:webdings;font-size:X-Small;\"> 5</span>", browser.Html);
        browser.Click("Last name");
        Assert.True(browser.Html.IndexOf("Varga") < browser.Html.IndexOf("Reed"));
        Assert.Contains("> 6</span>", browser.Html);
        Assert.Contains("Page 1</span>", browser.Html);
        browser.Click("[ 2 ]");
        Assert.Contains("Page 2</span>", browser.Html);
        Assert.Contains("Bauer", browser.Html);
        Assert.DoesNotContain("Varga", browser.Html);

        // Clicking Select with a condition typed in highlights the rows that match it, one on page
        // 2 and three on page 1, and the label echoes the condition HTML-encoded.
        browser.Click("Select", 0, "txtCondition", "employeeid > 5");
        Assert.Contains("<span id=\"lblMsg\">employeeid &gt; 5</span>", browser.Html);
        Assert.Equal(1, Count(browser.Html, "background-color:SkyBlue"));
        browser.Click("[ 1 ]");
        Assert.Equal(3, Count(browser.Html, "background-color:SkyBlue"));
    }

    [Fact]
    public void MyPageDropsAConditionThatIsNoExpression()
    {
        browser.Get("DataBinding/MyPage.aspx");
        // A condition that is not a whole expression is dropped: the page still returns 200,
        // highlights nothing and keeps paging.
        browser.Click("Select", 0, "txtCondition", "employeeid >");
        Assert.Equal(HttpStatusCode.OK, browser.Status);
        Assert.Equal(0, Count(browser.Html, "SkyBlue"));
        browser.Click("[ 2 ]");
        Assert.Contains("Page 2</span>", browser.Html);
    }

    [Fact]
    public void SmartListShowsTheSelectedEmployee()
    {
        browser.Get("DataBinding/SmartList.aspx");
        browser.Click("Search", 0, "tbEmpID", "5");
        Assert.Contains("Bauer, Stefan", browser.Html);
        Assert.DoesNotContain("Marsh", browser.Html);
        browser.Click("Varga, Eva");
        // \S* accepts any day and month before the year, so the hire-date format does not matter.
        Assert.Matches(@"<b>Inside Sales Coordinator</b><br>Hired on \S*2004 from USA<hr><i>Reads and writes French.</i>", browser.Html);
        browser.Click("Unselect");
        Assert.Contains("Click to read more.", browser.Html);
        Assert.DoesNotContain("Unselect", browser.Html);
        browser.Click("Search", 0, "tbEmpID", "abc");
        Assert.Contains("Bauer, Stefan", browser.Html);
    }

    [Fact]
    public void RepeaterListsEmployeesFromAnId()
    {
        browser.Get("DataBinding/repeater.aspx");
        browser.Click("Search", 0, "tbEmpID", "8");
        Assert.Matches(@"<td>8</td>\s*<td>Eva</td>\s*<td>Varga</td>", browser.Html);
        Assert.Contains("Doyle", browser.Html);
        Assert.DoesNotContain("Reed", browser.Html);
    }

    [Fact]
    public void ListControlsSuggestTheCheckedEmployees()
    {
        browser.Get("DataBinding/listcontrols.aspx");
        Assert.Contains("value=\"Zelená\"", browser.Html);
        Assert.Contains("<option value=\"3\">Hudson, Ellen</option>", browser.Html);
        browser.Click("Suggest to the boss", 0, "cbEmployees$0", "Novak", "cbEmployees$2", "Hudson", "rbEmployees", "Reed");
        Assert.Contains("<span id=\"ForNewPosition\">Novak, Hudson, </span>", browser.Html);
        Assert.Contains("<span id=\"ToFire\">Reed</span>", browser.Html);
        Assert.Contains("<b>Hudson</b>", browser.Html);
        // The last response rendered the first and third boxes checked, so Post would send them
        // again; null drops them, leaving only the second box checked.
        browser.Click("Suggest to the boss", 0, "cbEmployees$0", null, "cbEmployees$2", null, "cbEmployees$1", "Kral", "rbEmployees", "Lang");
        Assert.Contains("<span id=\"ForNewPosition\">Kral, </span>", browser.Html);
        Assert.DoesNotContain("<b>Hudson</b>", browser.Html);
        Assert.Contains("<span id=\"ToFire\">Lang</span>", browser.Html);
    }

    [Fact]
    public void InPlaceEditUpdatesAnAuthor()
    {
        browser.Get("DataBinding/inplaceedit.aspx");
        browser.Click("Edit", 1);
        Assert.Contains("222-22-2222", browser.Html);
        // Cancel discards the typed first name, so the stored one is shown again.
        browser.Click("Cancel", 0, "txtFirst", "Nobody");
        Assert.Contains("Daniel", browser.Html);
        browser.Click("Edit", 1);
        browser.Click("Update", 0, "txtFirst", "Dan", "txtLast", "Brooks");
        Assert.Contains("Dan Brooks", browser.Html);
        // A new Browser shares no session or view state, so this shows that the update reached the
        // database.
        Assert.Contains("Dan Brooks", new Browser().Get("DataBinding/inplaceedit.aspx"));
    }

    [Fact]
    public void BoundColumnsShowsATypedCommand()
    {
        browser.Get("DataBinding/datagrid/BoundColumns.aspx");
        browser.Click("Load", 0, "txtCommand", "SELECT * FROM Employees WHERE employeeid < 3");
        Assert.Contains("<td>Kral</td>", browser.Html);
        Assert.DoesNotContain("Slovakia", browser.Html);
        browser.Click("Load", 0, "chkUseAuto", "on");
        Assert.Contains("<td>Slovakia</td>", browser.Html);
        browser.Click("Load", 0, "txtCommand", "SELECT * FROM Nowhere");
        Assert.Equal(HttpStatusCode.InternalServerError, browser.Status);
        // The missing table surfaces as a 500 error page that names SqlException and carries
        // SQLite's own message.
        Assert.Contains("SqlException", browser.Html);
        Assert.Contains("no such table: Nowhere", browser.Html);
    }

    [Fact]
    public void HyperlinksLinkEachEmployeeToMoreInfo()
    {
        browser.Get("DataBinding/datagrid/Hyperlinks.aspx?cmp=1%3C2");
        // The encoded 1%3C2 arrives as 1<2, and the page echoes its full URL HTML-encoded.
        Assert.Contains("http://127.0.0.1:8080/DataBinding/datagrid/Hyperlinks.aspx?cmp=1&lt;2<hr>", browser.Html);
        browser.Click("Load", 0, "txtCommand", "SELECT * FROM Employees");
        Assert.Contains("<a href=\"moreinfo.aspx?id=3\">Hudson</a>", browser.Html);
    }

    [Fact]
    public void MoreInfoShowsAnEmployeeOrRefusesABadId()
    {
        Assert.Contains("<b>3 - Hudson, Ellen</b><br>Sales Representative<hr><i>Studied chemistry before sales.</i>",
            browser.Get("DataBinding/datagrid/moreinfo.aspx?id=3"));
        // Equal compares the whole body: id 0 and no id return only the message text, while 99
        // renders the full page with the message in its span and status 200.
        Assert.Equal("Neplatné ID.", browser.Get("DataBinding/datagrid/moreinfo.aspx?id=0"));
        Assert.Contains("<span id=\"MoreInfo\">Neplatné ID.</span>", browser.Get("DataBinding/datagrid/moreinfo.aspx?id=99"));
        Assert.Equal(HttpStatusCode.OK, browser.Status);
        Assert.Equal("Neplatné ID.", browser.Get("DataBinding/datagrid/moreinfo.aspx"));
    }
}
