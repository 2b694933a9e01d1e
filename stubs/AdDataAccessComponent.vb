' Stand-in for the outside data-access library AdDataAccessComponent: runs a query on a
' connection string of web.config through ADO.NET's provider factory.
Imports System.Configuration
Imports System.Data.Common

Namespace AdDataAccessComponent

    Public Class AdConnectionInfo
        Public ReadOnly Property Name As String

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class AdDataAccessOptions
        Public Property Query As String
        Public Property ConnectionInfo As AdConnectionInfo
    End Class

    Public Module AdDataAccess

        Public Function [Select](options As AdDataAccessOptions) As DataSet
            Return Fill(options.ConnectionInfo.Name, options.Query)
        End Function

        ''' <summary>Runs the query with its values bound as @p0, @p1, ...</summary>
        Friend Function Fill(connectionName As String, query As String, ParamArray values As Object()) As DataSet
            Dim settings As ConnectionStringSettings = ConfigurationManager.ConnectionStrings(connectionName)
            Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(settings.ProviderName)
            Using connection As DbConnection = factory.CreateConnection()
                connection.ConnectionString = settings.ConnectionString
                Dim command As DbCommand = connection.CreateCommand()
                command.CommandText = query
                For i As Integer = 0 To values.Length - 1
                    Dim parameter As DbParameter = command.CreateParameter()
                    parameter.ParameterName = "@p" & i
                    parameter.Value = values(i)
                    command.Parameters.Add(parameter)
                Next
                Dim adapter As DbDataAdapter = factory.CreateDataAdapter()
                adapter.SelectCommand = command
                Dim result As New DataSet()
                adapter.Fill(result)
                Return result
            End Using
        End Function

    End Module

End Namespace
