/*
 * Steps the dbdemo Form1 record view with its Back and Forward links, checking that Back on the
 * first record stays there, that records follow the table's order, and that eight more Forwards
 * end on the expected last one.
 */
using Xunit;

public class DbdemoTests
{
    [Fact]
    public void Form1WalksTheEmployeesForwardAndBack()
    {
        var browser = new Browser();
        browser.Get("dbdemo/Form1.aspx");
        Assert.Contains("value=\"Jana\"", browser.Html);
        browser.Click("Back");
        Assert.Contains("value=\"Jana\"", browser.Html);
        browser.Click("Forward");
        browser.Click("Forward");
        Assert.Contains("value=\"Hudson\"", browser.Html);
        Assert.Contains("value=\"3\"", browser.Html);
        browser.Click("Back");
        Assert.Contains("value=\"Peter\"", browser.Html);
        for (var i = 0; i < 8; i++) browser.Click("Forward");
        Assert.Contains("value=\"Doyle\"", browser.Html);
    }
}
