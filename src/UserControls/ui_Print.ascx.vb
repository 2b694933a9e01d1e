Namespace Pelravia.UserControls

    ''' <summary>
    ''' The Print button. DataBind copies every row of DataSource into a table of its own that
    ''' stays hidden on screen; Print opens a window with that table and prints it there. With
    ''' nothing bound, Print prints the element whose id is GridToPrintClientID.
    ''' </summary>
    Partial Public Class ui_Print
        Inherits System.Web.UI.UserControl

        Protected WithEvents uxPrintButton As HtmlControls.HtmlInputButton
        Protected WithEvents uxPrintGrid As GridView

        Public Property GridToPrint As String
        Public Property GridToPrintClientID As String
        Public Property DataSource As Object

        Public Overrides Sub DataBind()
            uxPrintGrid.DataSource = DataSource
            MyBase.DataBind()
        End Sub

        Protected Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender
            Dim target As String = If(uxPrintGrid.Rows.Count > 0, uxPrintGrid.ClientID, GridToPrintClientID)
            uxPrintButton.Attributes("onclick") = String.Format("uiPrint('{0}');", target)
        End Sub

    End Class

End Namespace
