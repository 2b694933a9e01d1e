' Stand-in for Crystal Reports (CrystalDecisions), a report renderer that is not rebuilt here.
' ReportDocument reads no .rpt file: it writes the report as plain text (the title, each
' parameter with its value, then each row of the data's first table) under the content type and
' file extension of the format asked for.
Imports System.IO
Imports System.Text
Imports System.Web

Namespace CrystalDecisions.Shared

    Public Enum ExportFormatType
        Excel = 4
        PortableDocFormat = 5
        ExcelRecord = 8
    End Enum

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument

        Private ReadOnly parameters As New List(Of KeyValuePair(Of String, Object))
        Private data As DataSet

        Public Sub Load(fileName As String)
        End Sub

        Public Sub SetDataSource(dataSet As DataSet)
            data = dataSet
        End Sub

        Public Sub SetParameterValue(name As String, value As Object)
            parameters.Add(New KeyValuePair(Of String, Object)(name, value))
        End Sub

        Public Sub ExportToDisk(formatType As [Shared].ExportFormatType, fileName As String)
            File.WriteAllText(fileName, Text(Path.GetFileNameWithoutExtension(fileName)), Encoding.UTF8)
        End Sub

        Public Sub ExportToHttpResponse(formatType As [Shared].ExportFormatType, response As HttpResponse, asAttachment As Boolean, attachmentName As String)
            Dim isPdf As Boolean = formatType = [Shared].ExportFormatType.PortableDocFormat
            response.Clear()
            response.ContentType = If(isPdf, "application/pdf", "application/vnd.ms-excel")
            If asAttachment Then response.AddHeader("Content-Disposition", "attachment; filename=""" & attachmentName & If(isPdf, ".pdf", ".xls") & """")
            response.Write(Text(attachmentName))
            response.End()
        End Sub

        Private Function Text(title As String) As String
            Dim report As New StringBuilder()
            report.AppendLine(title)
            For Each parameter As KeyValuePair(Of String, Object) In parameters
                report.AppendLine(parameter.Key & ": " & Convert.ToString(parameter.Value))
            Next
            If data IsNot Nothing AndAlso data.Tables.Count > 0 Then
                For Each row As DataRow In data.Tables(0).Rows
                    report.AppendLine(String.Join(vbTab, row.ItemArray.Select(Function(value) Convert.ToString(value))))
                Next
            End If
            Return report.ToString()
        End Function

    End Class

End Namespace
