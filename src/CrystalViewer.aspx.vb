Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Pelravia.Bank
Imports Pelravia.SecurityHelper

''' <summary>
''' Makes the report that SessionHelper.ReportAttributes describes. exportOption=Export sends it
''' as a download in the format asked; exportOption=LocalDisk writes it as PDF to the temp folder
''' and sends the browser back to the page it came from with ?filename=.
''' </summary>
Partial Public Class CrystalViewer
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim reportAttributes As ReportAttributes = SessionHelper.ReportAttributes
        Dim report As ReportDocument = reportAttributes.ReportSource
        report.Load(reportAttributes.ReportPath)
        report.SetDataSource(reportAttributes.DataSet)
        report.SetParameterValue("BranchName", reportAttributes.ReportBranchName)
        For Each parameter As KeyValuePair(Of String, Object) In reportAttributes.ReportParameter
            report.SetParameterValue(parameter.Key, parameter.Value)
        Next
        If Request("exportOption") = "LocalDisk" Then
            Dim fileName As String = Path.GetRandomFileName() & ".pdf"
            report.ExportToDisk(ExportFormatType.PortableDocFormat, Path.Combine(Path.GetTempPath(), fileName))
            Response.Redirect(Request.UrlReferrer.AbsolutePath & "?filename=" & fileName)
        Else
            report.ExportToHttpResponse(CInt(Request("format")), Response, True, reportAttributes.ReportTitle)
        End If
    End Sub

End Class
