Imports System.Globalization
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class OpenPageTests

    <Fact>
    Public Sub SignedInClientSeesFiveAccountsWithTheFirstChosenAndTheSixthOnPageTwo()
        Dim browser As Browser = Browser.SignIn(1)

        ' Column 1 of each account row holds the account number.
        Dim accounts As List(Of String()) = browser.Rows("ctl00_CPH_HelpDesk_uxAccoutDetailsGrid")
        Assert.Equal({"001-SB-000101", "001-CA-000102", "002-SB-000103", "002-RD-000104", "001-FD-000105"}, accounts.Select(Function(r) r(1)))
        ' This ties the chosen radio to row ctl02, the grid's first data row, since ctl01 is its
        ' header row.
        Assert.Equal("ctl00$CPH_HelpDesk$uxAccoutDetailsGrid$ctl02$uxselectrdo",
                     browser.FormValues().First(Function(f) f.Key.EndsWith("uxselectrdo")).Key)
        ' The year list runs from 2024 through the current year.
        Assert.Contains("<option value=""2024"">2024</option>", browser.Html)
        Assert.Contains(String.Format("<option value=""{0}"">{0}</option>", Date.Today.Year), browser.Html)
        Dim form As Dictionary(Of String, String) = browser.FormValues()
        ' The default range is the last ten days, e.g. today minus 10 through today, in MM/dd/yyyy
        ' form.
        Assert.Equal(Date.Today.AddDays(-10).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture), form(Browser.Prefix & "uxFromDate$uxDate"))
        Assert.Equal(Date.Today.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture), form(Browser.Prefix & "uxToDate$uxDate"))
        Assert.Null(browser.Message())

        ' Page two holds only the sixth account, so the grid shows five accounts a page.
        browser.Post(eventTarget:=Browser.Prefix & "uxAccoutDetailsGrid", eventArgument:="Page$2")
        Assert.Equal({"002-SB-000106"}, browser.Rows("ctl00_CPH_HelpDesk_uxAccoutDetailsGrid").Select(Function(r) r(1)))
    End Sub

End Class
