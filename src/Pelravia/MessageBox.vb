Imports System.Web

Namespace Pelravia.UserControls

    ''' <summary>Shows a message in the current page's uxMessageInfo label.</summary>
    Public NotInheritable Class MessageBox

        Private Sub New()
        End Sub

        ''' <summary>Shows the message; an empty message hides the label.</summary>
        Public Shared Sub Show(message As String)
            ' The search starts at the page that handles the request. If the handler is not a
            ' Control, FindById receives Nothing and the call does nothing.
            Dim label As Label = TryCast(FindById(TryCast(HttpContext.Current.Handler, Control), "uxMessageInfo"), Label)
            If label Is Nothing Then Return
            label.Text = message
            label.Visible = Not String.IsNullOrEmpty(message)
        End Sub

        Private Shared Function FindById(parent As Control, id As String) As Control
            ' The search is depth-first and pre-order, and it matches the server ID rather than
            ' the ClientID. The first control found with that ID wins, even inside another naming
            ' container.
            If parent Is Nothing OrElse parent.ID = id Then Return parent
            For Each child As Control In parent.Controls
                Dim found As Control = FindById(child, id)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

    End Class

End Namespace
