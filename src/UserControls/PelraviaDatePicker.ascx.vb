Namespace Pelravia.UserControls

    ''' <summary>The date picker: one text box that holds the date as text.</summary>
    Partial Public Class PelraviaDatePicker
        Inherits System.Web.UI.UserControl

        Protected WithEvents uxDate As TextBox

        Public Property Text As String
            Get
                Return uxDate.Text
            End Get
            Set(value As String)
                uxDate.Text = value
            End Set
        End Property

    End Class

End Namespace
