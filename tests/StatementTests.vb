Imports System.Globalization
Imports Xunit

Public Class StatementTests

    ''' <summary>
    ''' Formats a date the way the statement grid shows it, e.g. offset -9 gives the date nine days
    ''' before today as dd-MMM-yyyy.
    ''' </summary>
    Private Shared Function Day(offset As Integer) As String
        Return Date.Today.AddDays(offset).ToString("dd-MMM-yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Builds the by-date fields in the MM/dd/yyyy form the date boxes hold.
    ''' </summary>
    Private Shared Function Dates(fromDate As Date, toDate As Date) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"uxFromDate$uxDate", fromDate.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)},
            {"uxToDate$uxDate", toDate.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)}}
    End Function

    <Fact>
    Public Sub ByDateShowsTheChosenAccountsMovementsInTheRangeWithTheRunningBalance()
        Dim browser As Browser = Browser.SignIn(1)
        browser.Statement()

        ' With the default ten-day range, the first page shows ten movements. The amount in column
        ' 6 lowers and the amount in column 7 raises the running balance in column 8.
        Dim rows As List(Of String()) = browser.StatementRows()
        Assert.Equal(10, rows.Count)
        ' Opening 1000, then 250 - 100 + 500 before the range.
        Assert.Equal({Day(-9), "4", Day(-9), "CASH", "Cash deposit", "", "0.00", "100.00", "1750"}, rows(0))
        ' Before the range the balance is 1650, and the 100.00 credit above makes it 1750. This
        ' cheque's 50.00 in column 6 brings it to 1700.
        Assert.Equal({Day(-9), "5", Day(-9), "CHQ", "Cheque paid", "000451", "50.00", "0.00", "1700"}, rows(1))
        Assert.Equal("3279.5", rows(4)(8))
        Assert.Null(browser.Message())

        ' Page two holds the two remaining movements, 14 and 15, and the last is dated today, so
        ' the grid pages by ten.
        browser.Post(eventTarget:=Browser.Prefix & "uxStatementGrid", eventArgument:="Page$2")
        Assert.Equal({"14", "15"}, browser.StatementRows().Select(Function(r) r(1)))
        Assert.Equal({Day(0), "2499.75"}, {browser.StatementRows()(1)(0), browser.StatementRows()(1)(8)})
    End Sub

    <Fact>
    Public Sub ChoosingAnotherAccountGivesThatAccountsStatement()
        Dim browser As Browser = Browser.SignIn(1)
        ' Only one movement of this account falls in the default range: it is dated today, with
        ' balance 260.
        browser.ChooseAccount(103)
        browser.Statement()

        Dim rows As List(Of String()) = browser.StatementRows()
        Assert.Single(rows)
        Assert.Equal({Day(0), "3", "260"}, {rows(0)(0), rows(0)(1), rows(0)(8)})
    End Sub

    ''' <summary>
    ''' Each case breaks one rule: the to date a day after today; a span of 398 days, over a year;
    ''' the from date three days after the to date.
    ''' </summary>
    <Theory>
    <InlineData(-3, 1, "From Date OR To Date can not be greater than todays date.")>
    <InlineData(-400, -2, "Statement can not be issue for more than 1 year.")>
    <InlineData(-2, -5, "From date can not be greater than To date.")>
    Public Sub RefusedDatesGiveTheirMessageAndNoStatement(fromOffset As Integer, toOffset As Integer, message As String)
        Dim browser As Browser = Browser.SignIn(1)
        browser.Statement(Dates(Date.Today.AddDays(fromOffset), Date.Today.AddDays(toOffset)))

        Assert.Equal(message, browser.Message())
        ' A refused request renders no statement grid at all.
        Assert.DoesNotContain("uxStatementGrid", browser.Html)
    End Sub

    <Fact>
    Public Sub AnAccountWithNoMovementsInTheRangeHasNoRecord()
        Dim browser As Browser = Browser.SignIn(1)
        ' This account has no movements in the default ten-day range.
        browser.ChooseAccount(102)
        browser.Statement()

        Assert.Equal("Record does not exists.", browser.Message())
        Assert.DoesNotContain("uxStatementGrid", browser.Html)
    End Sub

    <Fact>
    Public Sub ByMonthReachesTheTwentyNinthOfFebruaryInALeapYearAndAsksForAYear()
        Dim browser As Browser = Browser.SignIn(1)
        ' The radios share the group Account, so posting that group's value picks the month
        ' option, while the event target raises the postback.
        browser.Post(eventTarget:=Browser.Prefix & "rdoMonth", changes:=New Dictionary(Of String, String) From {{"Account", "rdoMonth"}})
        ' A month with no year is refused before any statement is built.
        browser.Statement(New Dictionary(Of String, String) From {{"ddlMonth", "2"}})
        Assert.Equal("Please Select Year", browser.Message())

        browser.Statement(New Dictionary(Of String, String) From {{"ddlMonth", "2"}, {"ddlyear", "2024"}})
        ' 2024 is a leap year, so the February range must end on the 29th for this movement to
        ' show; its balance is 1150.
        Assert.Equal({"10-Feb-2024", "29-Feb-2024"}, browser.StatementRows().Select(Function(r) r(0)))
        Assert.Equal("1150", browser.StatementRows()(1)(8))
    End Sub

    <Fact>
    Public Sub LastSixMonthsRunsFromTodaysDaySixMonthsBackToToday()
        Dim browser As Browser = Browser.SignIn(1)
        browser.ChooseAccount(103)
        browser.Post(eventTarget:=Browser.Prefix & "rdoSixMonth", changes:=New Dictionary(Of String, String) From {{"Account", "rdoSixMonth"}})
        browser.Statement()

        Dim shown As List(Of Date) = browser.StatementRows().Select(Function(r) Date.ParseExact(r(0), "dd-MMM-yyyy", CultureInfo.InvariantCulture)).ToList()
        Assert.Contains(Date.Today, shown)
        ' Every shown date must be no earlier than the same day six months ago, and one must be
        ' today.
        Assert.All(shown, Sub(d) Assert.True(d >= Date.Today.AddMonths(-6), d.ToString("dd-MMM-yyyy")))
        Assert.Equal(2, shown.Count)
    End Sub

    <Fact>
    Public Sub PeriodRadiosSwitchWhatCanBeFilledIn()
        Dim browser As Browser = Browser.SignIn(1)
        browser.Post(eventTarget:=Browser.Prefix & "rdoMonth", changes:=New Dictionary(Of String, String) From {{"Account", "rdoMonth"}})
        ' By month hides the date boxes and renders no control disabled.
        Assert.DoesNotContain("uxFromDate", browser.Html)
        Assert.DoesNotContain("aspNetDisabled", browser.Html)

        browser.Post(eventTarget:=Browser.Prefix & "rdobydate", changes:=New Dictionary(Of String, String) From {{"Account", "rdobydate"}})
        Assert.Contains("uxFromDate", browser.Html)
        ' ASP.NET marks a disabled control with the aspNetDisabled class, so back on by date the
        ' month list is disabled again.
        Assert.Contains("id=""ctl00_CPH_HelpDesk_ddlMonth"" class=""aspNetDisabled", browser.Html)
    End Sub

    <Fact>
    Public Sub CancelClearsTheStatementAndSetsTheDatesAndFormatBack()
        Dim browser As Browser = Browser.SignIn(1)
        ' Keeps the values from the first load to compare against after cancel.
        Dim form As Dictionary(Of String, String) = browser.FormValues()
        browser.Statement(Dates(Date.Today.AddDays(-30), Date.Today.AddDays(-1)))
        Assert.NotEmpty(browser.StatementRows())

        ' The export format is changed in the same post, so the test shows that cancel sets it
        ' back rather than just leaving it alone.
        browser.Post(button:="uxCancel", changes:=New Dictionary(Of String, String) From {{"uxStatementExportFormat", "5"}})
        Assert.DoesNotContain("uxStatementGrid", browser.Html)
        Dim reset As Dictionary(Of String, String) = browser.FormValues()
        For Each field As String In {"uxFromDate$uxDate", "uxToDate$uxDate", "uxStatementExportFormat"}
            Assert.Equal(form(Browser.Prefix & field), reset(Browser.Prefix & field))
        Next
    End Sub

End Class
