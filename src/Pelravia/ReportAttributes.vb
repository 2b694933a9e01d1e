Imports System.IO
Imports System.Web
Imports CrystalDecisions.CrystalReports.Engine

Namespace Pelravia.Bank

    ''' <summary>What CrystalViewer.aspx needs to make a report: its file, data and parameters.</summary>
    Public Class ReportAttributes

        Public ReadOnly Property ReportParameter As New Dictionary(Of String, Object)
        Public Property ReportSource As ReportDocument
        Public Property ReportId As Integer
        Public Property ReportTitle As String
        Public Property ReportBranchName As String
        Public Property DataSet As DataSet
        Public Property ReportPath As String

        ''' <summary>The folder of the report files, under the web root, with a closing separator.</summary>
        Public ReadOnly Property App_Path As String
            Get
                Return Path.Combine(HttpRuntime.AppDomainAppPath, "Reports") & Path.DirectorySeparatorChar
            End Get
        End Property

    End Class

End Namespace
