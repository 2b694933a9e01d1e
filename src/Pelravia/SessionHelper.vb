Imports System.Web
Imports Pelravia.Bank

Namespace Pelravia.SecurityHelper

    ''' <summary>What the help desk keeps for the signed-in client, in the session.</summary>
    Public NotInheritable Class SessionHelper

        Private Sub New()
        End Sub

        Public Shared Property LoggedInClientId As Integer
            Get
                ' The Object is converted to Integer implicitly. A key that was never set gives
                ' Nothing, which converts to 0.
                Return HttpContext.Current.Session("LoggedInClientId")
            End Get
            Set(value As Integer)
                HttpContext.Current.Session("LoggedInClientId") = value
            End Set
        End Property

        Public Shared ReadOnly Property SelectedAccountOrgElementId As Integer
            Get
                ' This class has no setter for the value, so it is only read here.
                Return HttpContext.Current.Session("SelectedAccountOrgElementId")
            End Get
        End Property

        ''' <summary>The session's report attributes, made on first use.</summary>
        Public Shared ReadOnly Property ReportAttributes As ReportAttributes
            Get
                ' The object is created once per session, and every later call returns that same
                ' instance. Values set on one request, such as ReportParameter entries, are
                ' therefore still there when CrystalViewer reads them on a later request.
                If HttpContext.Current.Session("ReportAttributes") Is Nothing Then
                    HttpContext.Current.Session("ReportAttributes") = New ReportAttributes()
                End If
                Return HttpContext.Current.Session("ReportAttributes")
            End Get
        End Property

    End Class

End Namespace
