Imports Xunit

Public Class PrintTests

    <Fact>
    Public Sub PrintHoldsEveryRowOfTheStatementInItsHiddenTableAndGoesWithCancel()
        Dim browser As Browser = Browser.SignIn(1)
        browser.Statement()
        ' The visible page shows ten rows, but the print grid holds twelve: the whole statement,
        ' these ten plus the two on page two.
        Assert.Equal(10, browser.StatementRows().Count)

        Assert.Equal(12, browser.Rows("ctl00_CPH_HelpDesk_uxPrint_uxPrintGrid").Count)
        Assert.Matches("<div style=""display: none"">\s*<div>\s*<table[^>]*id=""ctl00_CPH_HelpDesk_uxPrint_uxPrintGrid""", browser.Html)
        Assert.Contains("onclick=""uiPrint(&#39;ctl00_CPH_HelpDesk_uxPrint_uxPrintGrid&#39;);""", browser.Html)

        ' Cancel removes the print table and its button from the page.
        browser.Post(button:="uxCancel")
        Assert.DoesNotContain("uxPrint", browser.Html)
    End Sub

End Class
