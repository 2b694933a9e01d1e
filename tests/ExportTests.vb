Imports Xunit

Public Class ExportTests

    ''' <summary>
    ''' The format drop-down is posted as an auto-postback first, through eventTarget, and then
    ''' Statement is clicked. The format values are ExportFormatType numbers, so 5 is PDF and 4 is
    ''' Excel.
    ''' </summary>
    Private Shared Function StatementIn(format As String, Optional clientId As Integer = 1) As Browser
        Dim browser As Browser = Browser.SignIn(clientId)
        browser.Post(eventTarget:=Browser.Prefix & "uxStatementExportFormat", changes:=New Dictionary(Of String, String) From {{"uxStatementExportFormat", format}})
        browser.Statement()
        Return browser
    End Function

    <Fact>
    Public Sub SaveAsPdfDownloadsTheStatementWithTheBankAccountAndBranch()
        Dim browser As Browser = StatementIn("5")
        Assert.Contains("value=""Save as PDF""", browser.Html)

        browser.Post(button:="uxExport")

        ' The export click ends in a redirect to CrystalViewer. The last redirect carries the
        ' chosen format and exportOption=Export.
        Assert.Equal("CrystalViewer.aspx?format=5&exportOption=Export", browser.RedirectedTo.Last().PathAndQuery.TrimStart("/"c))
        Assert.Equal("application/pdf", browser.Response.Content.Headers.ContentType.MediaType)
        Dim report As String = browser.Response.Content.ReadAsStringAsync().Result
        ' Each expected value must appear somewhere in the exported report text, whether it comes
        ' from a parameter or from a statement row.
        For Each expected As String In {"Pelravia Urban Co-operative Bank", "001-SB-000101", "(001) Camp Branch", "Electricity bill", "Anita Rao"}
            Assert.Contains(expected, report)
        Next
        Assert.DoesNotContain("Leap day transfer", report)
    End Sub

    <Fact>
    Public Sub AClientWithNoTelephoneNumberGetsTheReportWithAnEmptyOne()
        ' Client 2 is the case without a telephone number. The export must still succeed as PDF.
        Dim browser As Browser = StatementIn("5", clientId:=2)
        browser.Post(button:="uxExport")

        Assert.Equal("application/pdf", browser.Response.Content.Headers.ContentType.MediaType)
        Assert.Contains("001-SB-000201", browser.Response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub SaveAsExcelDownloadsUnderExcelsContentType()
        Dim browser As Browser = StatementIn("4")
        browser.Post(button:="uxExport")

        ' Format 4 maps to ExportFormatType.Excel, which CrystalViewer sends under the Excel
        ' content type.
        Assert.Equal("application/vnd.ms-excel", browser.Response.Content.Headers.ContentType.MediaType)
        Assert.Contains("Salary", browser.Response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub DisplayOnScreenHasNoSaveButtonAndChangingTheFormatClearsTheStatement()
        Dim browser As Browser = StatementIn("0")
        Assert.NotEmpty(browser.StatementRows())
        ' With format 0 the statement is shown on the page and no export button is rendered.
        Assert.DoesNotContain("uxExport", browser.Html)

        browser.Post(eventTarget:=Browser.Prefix & "uxStatementExportFormat", changes:=New Dictionary(Of String, String) From {{"uxStatementExportFormat", "5"}})
        ' Re-posting the format by auto-postback must remove the statement grid from the page
        ' entirely.
        Assert.DoesNotContain("uxStatementGrid", browser.Html)
    End Sub

End Class
