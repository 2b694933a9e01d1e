Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class usercontrols_ui_print_ascx
        Inherits Global.Pelravia.UserControls.ui_Print

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/UserControls/ui_Print.ascx"
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControluxPrintButton() As HtmlInputButton
            Dim printButton As New HtmlInputButton("button")
            ' Page_PreRender writes the onclick attribute through this field, so it must point at
            ' the rendered button.
            uxPrintButton = printButton
            printButton.ID = "uxPrintButton"
            printButton.Value = "Print"
            ' HtmlInputButton has no CssClass property, so the class is written as a raw attribute
            ' and renders as class="submit".
            CType(printButton, IAttributeAccessor).SetAttribute("class", "submit")
            Return printButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControluxPrintGrid() As GridView
            Dim grid As New GridView()
            ' DataBind sets this grid's data source. If the grid has rows at PreRender, its
            ' ClientID becomes the print target.
            uxPrintGrid = grid
            grid.TemplateControl = Me
            grid.ID = "uxPrintGrid"
            ' No paging: the printed table holds every bound row.
            grid.AutoGenerateColumns = True
            grid.Width = New Unit(100.0R, UnitType.Percentage)
            Return grid
        End Function

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Dim parser As IParserAccessor = Me
            ' The onclick that Page_PreRender sets calls uiPrint with the target's client id. If
            ' no element has that id, getElementById returns null and reading el.outerHTML throws.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<script type=""text/javascript"">" & vbCrLf &
                "    function uiPrint(id) {" & vbCrLf &
                "        var el = document.getElementById(id);" & vbCrLf &
                "        var w = window.open('', '_blank');" & vbCrLf &
                "        w.document.write('<html><head><title>Print</title></head><body>' + el.outerHTML + '</body></html>');" & vbCrLf &
                "        w.document.close();" & vbCrLf &
                "        w.focus();" & vbCrLf &
                "        w.print();" & vbCrLf &
                "    }" & vbCrLf &
                "</script>" & vbCrLf))
            parser.AddParsedSubObject(__BuildControluxPrintButton())
            ' The hidden div keeps the bound grid off the screen. outerHTML still carries the
            ' whole table into the print window. The order of these calls is the render order.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div style=""display: none"">" & vbCrLf))
            parser.AddParsedSubObject(__BuildControluxPrintGrid())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</div>" & vbCrLf))
        End Sub

    End Class

End Namespace
