Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class usercontrols_tssipldatepicker_ascx
        Inherits Global.Pelravia.UserControls.PelraviaDatePicker

        <DebuggerNonUserCode()>
        Public Sub New()
            ' The app-relative path ties this class to its markup file, and ASP.NET resolves the
            ' control's relative URLs against it.
            Me.AppRelativeVirtualPath = "~/UserControls/PelraviaDatePicker.ascx"
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControluxDate() As TextBox
            Dim dateBox As New TextBox()
            ' PelraviaDatePicker.Text reads and writes this box through the inherited uxDate
            ' field, so Text would throw a NullReferenceException if this assignment were left
            ' out.
            uxDate = dateBox
            dateBox.TemplateControl = Me
            dateBox.ID = "uxDate"
            dateBox.CssClass = "input"
            Return dateBox
        End Function

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Dim parser As IParserAccessor = Me
            ' The text box is the only child of the control, and it is added after the base
            ' initialisation.
            parser.AddParsedSubObject(__BuildControluxDate())
        End Sub

    End Class

End Namespace
