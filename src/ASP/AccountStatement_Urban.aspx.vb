' Builds and renders an account statement page inside the HelpDesk master page's CPH_HelpDesk
' placeholder. It sits on top of the AccountStatement base class, which holds the control fields
' and the event handlers. FrameworkInitialize points the instance at the shared string resource
' and calls __BuildControlTree. That method registers a content template whose builder,
' __BuildControlContent1, creates fourteen top-level controls in a fixed order through the
' __BuildControl factory methods. __RenderContent1 then writes those controls by position, placing
' literal markup and slices of the string resource between them. The first instance created in the
' application domain reads the resource text and the file dependency list into shared fields, and
' every later instance reuses them.
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page class for ~/AccountStatement_Urban.aspx. Each build method assigns its new control to
    ''' the matching field (vldSummary, uxAccoutDetailsGrid, rdobydate and the rest), so code in
    ''' AccountStatement can reach the controls by name.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class accountstatement_urban_aspx
        Inherits Global.AccountStatement

        ''' <summary>
        ''' Becomes True once the first instance has filled both shared fields. Because it is
        ''' Shared, later instances of this type in the same application domain skip the one-time
        ''' block.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource. FrameworkInitialize points each instance at it, and
        ''' __RenderContent1 writes slices of it by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the twelve dependency paths. It is built once and passed to
        ''' AddWrappedFileDependencies by every instance.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the virtual path on every instance. The string resource and dependency list are
        ''' read only while __initialized is False, so only the first construction pays that cost.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/AccountStatement_Urban.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' An upper bound of 11 gives twelve slots, indices 0 through 11, one for each path
                ' assigned below. Adding a dependency means raising the bound as well as adding an
                ' assignment.
                Dim dependencies(11) As String
                dependencies(0) = "~/AccountStatement_Urban.aspx"
                dependencies(1) = "~/UserControls/VerticalMenu.ascx.vb"
                dependencies(2) = "~/UserControls/VerticalMenu.ascx"
                dependencies(3) = "~/HelpDesk.master"
                dependencies(4) = "~/UserControls/HorizontalMenu.ascx"
                dependencies(5) = "~/UserControls/HorizontalMenu.ascx.vb"
                dependencies(6) = "~/AccountStatement_Urban.aspx.vb"
                dependencies(7) = "~/UserControls/PELRAVIADatePicker.ascx.vb"
                dependencies(8) = "~/UserControls/ui_Print.ascx.vb"
                dependencies(9) = "~/UserControls/ui_Print.ascx"
                dependencies(10) = "~/UserControls/PelraviaDatePicker.ascx"
                dependencies(11) = "~/HelpDesk.master.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set only after both shared fields have been filled, so a later instance that
                ' skips the block finds __stringResource and __fileDependencies already assigned.
                __initialized = True
            End If
            ' Runs outside the one-time block, so the server object of every request handled by a
            ' new instance gets this timeout. ASP.NET reads ScriptTimeout in seconds.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False turns off automatic wiring of Page_Load-style methods by name. Page
        ''' events reach only handlers attached explicitly, in the same way the AddHandler calls
        ''' here attach control events.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        <DebuggerNonUserCode()>
        Private Function __BuildControlvldSummary() As ValidationSummary
            ' Kept as vldSummary, and added first in __BuildControlContent1, so it becomes
            ' Controls(0) of the content container.
            Dim summary As New ValidationSummary()
            vldSummary = summary
            summary.TemplateControl = Me
            summary.ApplyStyleSheetSkin(Me)
            summary.ID = "vldSummary"
            summary.DisplayMode = ValidationSummaryDisplayMode.BulletList
            ' With ShowMessageBox True and ShowSummary False, validation errors appear only in a
            ' client-side alert, as a bullet list under HeaderText. Nothing is shown inline on the
            ' page.
            summary.ShowMessageBox = True
            summary.ShowSummary = False
            summary.HeaderText = "Please refer following error(s)."
            Return summary
        End Function

        ''' <summary>
        ''' The message label starts hidden, holding placeholder text, in bold red. To show a
        ''' message, code must set both Text and Visible, because a control with Visible False
        ''' renders nothing.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxMessageInfo() As Label
            Dim messageLabel As New Label()
            uxMessageInfo = messageLabel
            messageLabel.TemplateControl = Me
            messageLabel.ApplyStyleSheetSkin(Me)
            messageLabel.ID = "uxMessageInfo"
            messageLabel.Text = "Label"
            messageLabel.Visible = False
            messageLabel.Font.Bold = True
            messageLabel.ForeColor = System.Drawing.Color.Red
            Return messageLabel
        End Function

        ''' <summary>
        ''' Builds the selection radio for one grid row. Each row gets its own instance in its own
        ''' naming container. With no GroupName set, each instance renders with a distinct name, so
        ''' the browser does not make the row radios mutually exclusive.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As RadioButton
            Dim selectRadio As New RadioButton()
            selectRadio.TemplateControl = Me
            selectRadio.ApplyStyleSheetSkin(Me)
            selectRadio.ID = "uxselectrdo"
            selectRadio.AutoPostBack = True
            ' The client click calls RadioCheck, which the script written by __RenderContent1
            ' defines. AutoPostBack then submits the form, so uxselectrdo_CheckedChanged runs on
            ' the server.
            CType(selectRadio, IAttributeAccessor).SetAttribute("onclick", "RadioCheck(this);")
            AddHandler selectRadio.CheckedChanged, AddressOf uxselectrdo_CheckedChanged
            Return selectRadio
        End Function

        ''' <summary>
        ''' Hidden field that carries the row's AccountId. Its value is filled during data binding,
        ''' not here, so it stays empty until the grid is bound.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HiddenField
            Dim accountIdField As New HiddenField()
            accountIdField.TemplateControl = Me
            accountIdField.ID = "hidgridaccountId"
            AddHandler accountIdField.DataBinding, AddressOf __DataBinding__control6
            Return accountIdField
        End Function

        ''' <summary>
        ''' Runs when the row containing this field is data-bound. Me.Eval resolves "AccountId"
        ''' against the data item being bound, which is the grid row's record. If the data source
        ''' has no AccountId field, Eval throws.
        ''' </summary>
        Public Sub __DataBinding__control6(sender As Object, e As EventArgs)
            Dim container As IDataItemContainer
            Dim target As HiddenField = CType(sender, HiddenField)
            container = CType(target.BindingContainer, IDataItemContainer)
            ' Convert.ToString turns a Nothing or DBNull AccountId into an empty string instead of
            ' throwing. Numbers are formatted with the current culture, so an ID of 1234 becomes
            ' "1234".
            target.Value = Convert.ToString(Me.Eval("AccountId"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Item template for the selection column. For each row it places the radio and the hidden
        ''' field, separated by whitespace literals, in the same row container. A FindControl on
        ''' that row by "uxselectrdo" or "hidgridaccountId" therefore finds either one.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(__ctrl As Control)
            Dim selectRadio As RadioButton
            Dim accountIdField As HiddenField
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            selectRadio = __BuildControl__control5()
            parser.AddParsedSubObject(selectRadio)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            accountIdField = __BuildControl__control6()
            parser.AddParsedSubObject(accountIdField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                     "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control7(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As TemplateField
            Dim field As New TemplateField()
            ' The template column has no header text. Passing Nothing as the second argument means
            ' the bindable template extracts no two-way bound values.
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control4), Nothing)
            __BuildControl__control7(field.HeaderStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Account Number"
            field.DataField = "FullAccountNumber"
            ' The Account Number header and its cells are both left aligned. The header also gets
            ' the grid-1 class, which every column header here shares.
            __BuildControl__control9(field.HeaderStyle)
            __BuildControl__control10(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        ''' <summary>
        ''' The Account Type and Branch Name columns style only their headers, so their cells keep
        ''' the grid's default item alignment.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Account Type"
            field.DataField = "AccountType"
            __BuildControl__control12(field.HeaderStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Branch Name"
            field.DataField = "BranchName"
            __BuildControl__control14(field.HeaderStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Balance"
            field.DataField = "Balance"
            ' The {0:#0.00} format keeps at least one integer digit and exactly two decimals. For
            ' example, 1234.5 shows as 1234.50 and 0.5 as 0.50, with the decimal separator taken
            ' from the current culture.
            field.DataFormatString = "{0:#0.00}"
            __BuildControl__control16(field.HeaderStyle)
            __BuildControl__control17(field.ItemStyle)
            Return field
        End Function

        ''' <summary>
        ''' Adds the five columns in display order. The selection template column comes first, so it
        ''' is cell index 0 in each row, and Account Number, Account Type, Branch Name and Balance
        ''' follow at 1 to 4.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(__ctrl As DataControlFieldCollection)
            Dim selectField As TemplateField = __BuildControl__control3()
            __ctrl.Add(selectField)
            Dim accountNumberField As BoundField = __BuildControl__control8()
            __ctrl.Add(accountNumberField)
            Dim accountTypeField As BoundField = __BuildControl__control11()
            __ctrl.Add(accountTypeField)
            Dim branchNameField As BoundField = __BuildControl__control13()
            __ctrl.Add(branchNameField)
            Dim balanceField As BoundField = __BuildControl__control15()
            __ctrl.Add(balanceField)
        End Sub

        ''' <summary>
        ''' Builds the account list. AutoGenerateColumns is False, so only the columns added in
        ''' __BuildControl__control2 appear; a new field in the data source shows nothing until a
        ''' column is added there.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxAccoutDetailsGrid() As GridView
            Dim grid As New GridView()
            uxAccoutDetailsGrid = grid
            grid.TemplateControl = Me
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "uxAccoutDetailsGrid"
            grid.Width = New Unit(100.0R, UnitType.Percentage)
            grid.AutoGenerateColumns = False
            ' Five accounts are shown per page. Paging uses the grid's standard pager, which posts
            ' back on each page change.
            grid.PageSize = 5
            Dim keyNames(0) As String
            keyNames(0) = "OrgElementId"
            ' DataKeyNames makes each row's OrgElementId available through DataKeys by row index.
            ' That row's hidden field carries AccountId alongside it.
            grid.DataKeyNames = keyNames
            grid.AllowPaging = True
            ' Set through IAttributeAccessor, so the value goes into the grid's Attributes
            ' collection and is written as a markup attribute on the rendered table.
            CType(grid, IAttributeAccessor).SetAttribute("AutoPostBack", "true")
            __BuildControl__control2(grid.Columns)
            Return grid
        End Function

        ''' <summary>
        ''' The three period radios, by date, month and six months, share the GroupName Account, so
        ''' the browser allows only one of them to be checked. Each one posts back when checked.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlrdobydate() As RadioButton
            Dim radio As New RadioButton()
            rdobydate = radio
            radio.TemplateControl = Me
            radio.ApplyStyleSheetSkin(Me)
            radio.ID = "rdobydate"
            radio.GroupName = "Account"
            radio.AutoPostBack = True
            Return radio
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlrdoMonth() As RadioButton
            Dim radio As New RadioButton()
            rdoMonth = radio
            radio.TemplateControl = Me
            radio.ApplyStyleSheetSkin(Me)
            radio.ID = "rdoMonth"
            radio.GroupName = "Account"
            radio.AutoPostBack = True
            Return radio
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlrdoSixMonth() As RadioButton
            Dim radio As New RadioButton()
            rdoSixMonth = radio
            radio.TemplateControl = Me
            radio.ApplyStyleSheetSkin(Me)
            radio.ID = "rdoSixMonth"
            radio.GroupName = "Account"
            radio.AutoPostBack = True
            Return radio
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllbltrdatetran() As Label
            Dim captionLabel As New Label()
            lbltrdatetran = captionLabel
            captionLabel.ApplyStyleSheetSkin(Me)
            captionLabel.ID = "lbltrdatetran"
            captionLabel.Text = "Transaction Date"
            Return captionLabel
        End Function

        ''' <summary>
        ''' First cell of the date row. It is a fixed-width caption cell, and its label sits inside
        ''' literal span markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 150px")
            Dim captionLabel As Label
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <span style=""width: 160px"">" & vbCrLf & "                            " & vbCrLf & "                           "))
            captionLabel = __BuildControllbltrdatetran()
            parser.AddParsedSubObject(captionLabel)
            parser.AddParsedSubObject(New LiteralControl(" </span>" & vbCrLf & "                        "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblstartdate() As Label
            Dim captionLabel As New Label()
            lblstartdate = captionLabel
            captionLabel.ApplyStyleSheetSkin(Me)
            captionLabel.ID = "lblstartdate"
            captionLabel.Text = "Start Date"
            Return captionLabel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            cell.Align = "right"
            Dim captionLabel As Label
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <span>    "))
            captionLabel = __BuildControllblstartdate()
            parser.AddParsedSubObject(captionLabel)
            parser.AddParsedSubObject(New LiteralControl("</span>" & vbCrLf & "                        "))
            Return cell
        End Function

        ''' <summary>
        ''' Start date picker. InitializeAsUserControl with the page runs the user control's own
        ''' initialization, so its child controls exist before it is added to the cell. The
        ''' uxFromDate field keeps a reference to it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxFromDate() As usercontrols_tssipldatepicker_ascx
            Dim picker As New usercontrols_tssipldatepicker_ascx()
            uxFromDate = picker
            picker.InitializeAsUserControl(Me.Page)
            picker.ID = "uxFromDate"
            Return picker
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "text-align: Left;")
            Dim picker As usercontrols_tssipldatepicker_ascx
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            picker = __BuildControluxFromDate()
            parser.AddParsedSubObject(picker)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblEnddate() As Label
            Dim captionLabel As New Label()
            lblEnddate = captionLabel
            captionLabel.ApplyStyleSheetSkin(Me)
            captionLabel.ID = "lblEnddate"
            captionLabel.Text = "End Date"
            Return captionLabel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            cell.Align = "right"
            Dim captionLabel As Label
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <span> "))
            captionLabel = __BuildControllblEnddate()
            parser.AddParsedSubObject(captionLabel)
            parser.AddParsedSubObject(New LiteralControl("</span>" & vbCrLf & "                        "))
            Return cell
        End Function

        ''' <summary>
        ''' End date picker, built the same way as uxFromDate and kept in uxToDate.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxToDate() As usercontrols_tssipldatepicker_ascx
            Dim picker As New usercontrols_tssipldatepicker_ascx()
            uxToDate = picker
            picker.InitializeAsUserControl(Me.Page)
            picker.ID = "uxToDate"
            Return picker
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "text-align: Left;")
            Dim picker As usercontrols_tssipldatepicker_ascx
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            picker = __BuildControluxToDate()
            parser.AddParsedSubObject(picker)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return cell
        End Function

        ''' <summary>
        ''' Adds the five cells of the date row in order: caption, start label, start picker, end
        ''' label, end picker.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control18(__ctrl As HtmlTableCellCollection)
            Dim captionCell As HtmlTableCell = __BuildControl__control19()
            __ctrl.Add(captionCell)
            Dim startCaptionCell As HtmlTableCell = __BuildControl__control20()
            __ctrl.Add(startCaptionCell)
            Dim startDateCell As HtmlTableCell = __BuildControl__control21()
            __ctrl.Add(startDateCell)
            Dim endCaptionCell As HtmlTableCell = __BuildControl__control22()
            __ctrl.Add(endCaptionCell)
            Dim endDateCell As HtmlTableCell = __BuildControl__control23()
            __ctrl.Add(endDateCell)
        End Sub

        ''' <summary>
        ''' Date-range row. Its ID and the trdate field make it a server control, so setting Visible
        ''' on it removes the whole row, cells included, from the output.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltrdate() As HtmlTableRow
            Dim row As New HtmlTableRow()
            trdate = row
            row.TemplateControl = Me
            row.ID = "trdate"
            CType(row, IAttributeAccessor).SetAttribute("class", "bg2")
            CType(row, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            __BuildControl__control18(row.Cells)
            Return row
        End Function

        ''' <summary>
        ''' The caption cell of the month row holds only static markup and no server controls.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "width: 150px")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              <span style=""width: 160px"">Transaction Month </span>" & vbCrLf & "                        "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            cell.Align = "right"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                           Month" & vbCrLf & "                        "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = "-Select Month--"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As ListItem
            Dim item As New ListItem()
            item.Value = "1"
            item.Text = "January"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As ListItem
            Dim item As New ListItem()
            item.Value = "2"
            item.Text = "February"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As ListItem
            Dim item As New ListItem()
            item.Value = "3"
            item.Text = "March"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As ListItem
            Dim item As New ListItem()
            item.Value = "4"
            item.Text = "April"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As ListItem
            Dim item As New ListItem()
            item.Value = "5"
            item.Text = "May"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As ListItem
            Dim item As New ListItem()
            item.Value = "6"
            item.Text = "Jun"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As ListItem
            Dim item As New ListItem()
            item.Value = "7"
            item.Text = "July"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As ListItem
            Dim item As New ListItem()
            item.Value = "8"
            item.Text = "August"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control38() As ListItem
            Dim item As New ListItem()
            item.Value = "9"
            item.Text = "September"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control39() As ListItem
            Dim item As New ListItem()
            item.Value = "10"
            item.Text = "October"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control40() As ListItem
            Dim item As New ListItem()
            item.Value = "11"
            item.Text = "November"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control41() As ListItem
            Dim item As New ListItem()
            item.Value = "12"
            item.Text = "December"
            Return item
        End Function

        ''' <summary>
        ''' Fills the month list. A placeholder with value 0 comes first, then one item per month
        ''' whose value is its number, from 1 for January to 12 for December. The selected value
        ''' therefore parses directly into a month number, and 0 marks the placeholder.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control28(__ctrl As ListItemCollection)
            Dim selectItem As ListItem = __BuildControl__control29()
            __ctrl.Add(selectItem)
            Dim january As ListItem = __BuildControl__control30()
            __ctrl.Add(january)
            Dim february As ListItem = __BuildControl__control31()
            __ctrl.Add(february)
            Dim march As ListItem = __BuildControl__control32()
            __ctrl.Add(march)
            Dim april As ListItem = __BuildControl__control33()
            __ctrl.Add(april)
            Dim may As ListItem = __BuildControl__control34()
            __ctrl.Add(may)
            Dim june As ListItem = __BuildControl__control35()
            __ctrl.Add(june)
            Dim july As ListItem = __BuildControl__control36()
            __ctrl.Add(july)
            Dim august As ListItem = __BuildControl__control37()
            __ctrl.Add(august)
            Dim september As ListItem = __BuildControl__control38()
            __ctrl.Add(september)
            Dim october As ListItem = __BuildControl__control39()
            __ctrl.Add(october)
            Dim november As ListItem = __BuildControl__control40()
            __ctrl.Add(november)
            Dim december As ListItem = __BuildControl__control41()
            __ctrl.Add(december)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlddlMonth() As DropDownList
            Dim monthList As New DropDownList()
            ddlMonth = monthList
            monthList.ApplyStyleSheetSkin(Me)
            monthList.ID = "ddlMonth"
            monthList.CssClass = "input"
            ' AppendDataBoundItems keeps these thirteen static items if the list is later
            ' data-bound, because bound items are added after them instead of replacing them.
            monthList.AppendDataBoundItems = True
            __BuildControl__control28(monthList.Items)
            Return monthList
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "text-align: left;")
            Dim monthList As DropDownList
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                      " & vbCrLf & "                            "))
            monthList = __BuildControlddlMonth()
            parser.AddParsedSubObject(monthList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control42() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            cell.Align = "right"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         Year" & vbCrLf & "                        "))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control45() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = "-Select Year-"
            Return item
        End Function

        ''' <summary>
        ''' The year list starts with only the placeholder item, value 0. Any real years must be
        ''' added by binding or by code.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control44(__ctrl As ListItemCollection)
            Dim selectItem As ListItem = __BuildControl__control45()
            __ctrl.Add(selectItem)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlddlyear() As DropDownList
            Dim yearList As New DropDownList()
            ddlyear = yearList
            yearList.ApplyStyleSheetSkin(Me)
            yearList.ID = "ddlyear"
            yearList.CssClass = "input"
            ' Because AppendDataBoundItems is True, bound years are appended after the
            ' placeholder, so the placeholder stays at index 0 and any real year sits at index 1
            ' or later.
            yearList.AppendDataBoundItems = True
            __BuildControl__control44(yearList.Items)
            Return yearList
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control43() As HtmlTableCell
            Dim cell As New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("style", "text-align: Left;")
            Dim yearList As DropDownList
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                           "))
            yearList = __BuildControlddlyear()
            parser.AddParsedSubObject(yearList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return cell
        End Function

        ''' <summary>
        ''' Month row cells in order: caption, Month label, month list, Year label, year list.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control24(__ctrl As HtmlTableCellCollection)
            Dim captionCell As HtmlTableCell = __BuildControl__control25()
            __ctrl.Add(captionCell)
            Dim monthCaptionCell As HtmlTableCell = __BuildControl__control26()
            __ctrl.Add(monthCaptionCell)
            Dim monthCell As HtmlTableCell = __BuildControl__control27()
            __ctrl.Add(monthCell)
            Dim yearCaptionCell As HtmlTableCell = __BuildControl__control42()
            __ctrl.Add(yearCaptionCell)
            Dim yearCell As HtmlTableCell = __BuildControl__control43()
            __ctrl.Add(yearCell)
        End Sub

        ''' <summary>
        ''' Month row, kept in trmonth. As with trdate, setting its visibility shows or hides the
        ''' whole row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltrmonth() As HtmlTableRow
            Dim row As New HtmlTableRow()
            trmonth = row
            row.TemplateControl = Me
            CType(row, IAttributeAccessor).SetAttribute("class", "bg1")
            CType(row, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            row.ID = "trmonth"
            __BuildControl__control24(row.Cells)
            Return row
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control47() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = "Display On Screen"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control48() As ListItem
            Dim item As New ListItem()
            item.Value = "4"
            item.Text = "Save as Excel Format"
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control49() As ListItem
            Dim item As New ListItem()
            item.Value = "5"
            item.Text = "Save as PDF Format"
            Return item
        End Function

        ''' <summary>
        ''' Export choices in order: display on screen (value 0), Excel (4), PDF (5). The values are
        ''' not consecutive, so code must compare the selected value, not the index; for example,
        ''' index 1 holds value 4.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control46(__ctrl As ListItemCollection)
            Dim screenItem As ListItem = __BuildControl__control47()
            __ctrl.Add(screenItem)
            Dim excelItem As ListItem = __BuildControl__control48()
            __ctrl.Add(excelItem)
            Dim pdfItem As ListItem = __BuildControl__control49()
            __ctrl.Add(pdfItem)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControluxStatementExportFormat() As DropDownList
            Dim formatList As New DropDownList()
            uxStatementExportFormat = formatList
            formatList.TemplateControl = Me
            formatList.ApplyStyleSheetSkin(Me)
            formatList.ID = "uxStatementExportFormat"
            formatList.CssClass = "input"
            formatList.Width = New Unit(167.0R, UnitType.Pixel)
            ' Changing the selection posts back at once, without waiting for the Statement button.
            ' The width is fixed at 167 pixels.
            formatList.AutoPostBack = True
            __BuildControl__control46(formatList.Items)
            Return formatList
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControluxStatement() As Button
            Dim statementButton As New Button()
            uxStatement = statementButton
            statementButton.TemplateControl = Me
            statementButton.ApplyStyleSheetSkin(Me)
            statementButton.ID = "uxStatement"
            statementButton.CssClass = "submit"
            statementButton.Text = "Statement"
            Return statementButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControluxCancel() As Button
            Dim cancelButton As New Button()
            uxCancel = cancelButton
            cancelButton.TemplateControl = Me
            cancelButton.ApplyStyleSheetSkin(Me)
            cancelButton.ID = "uxCancel"
            cancelButton.CssClass = "submit"
            cancelButton.Text = "Cancel"
            Return cancelButton
        End Function

        ''' <summary>
        ''' The print control finds its grid by the ID string uxStatementGrid, so renaming that
        ''' grid's ID breaks the link. It starts hidden and, as Controls(11), renders inside
        ''' ButtonDiv next to the Statement and Cancel buttons.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxPrint() As usercontrols_ui_print_ascx
            Dim printControl As New usercontrols_ui_print_ascx()
            uxPrint = printControl
            printControl.InitializeAsUserControl(Me.Page)
            printControl.ID = "uxPrint"
            printControl.GridToPrint = "uxStatementGrid"
            printControl.Visible = False
            CType(printControl, IAttributeAccessor).SetAttribute("style", "padding-top: 10px")
            Return printControl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control52(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control53(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
            __ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            __ctrl.Wrap = False
        End Sub

        ''' <summary>
        ''' TXN Date reads the data column named "Tr Date", space included, so the data source must
        ''' expose that exact name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control51() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "TXN Date"
            field.DataField = "Tr Date"
            ' HtmlEncode is False, so the dd-MMM-yyyy format is applied to the date value and the
            ' result is written unencoded. The format gives a two-digit day, the current culture's
            ' abbreviated month name and a four-digit year.
            field.HtmlEncode = False
            field.DataFormatString = "{0:dd-MMM-yyyy}"
            __BuildControl__control52(field.HeaderStyle)
            __BuildControl__control53(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control55(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control56(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.Wrap = False
        End Sub

        ''' <summary>
        ''' Transaction number from "Tr No", centered and unwrapped. It has no format string, so the
        ''' value's own text is shown.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control54() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Tran No."
            field.DataField = "Tr No"
            __BuildControl__control55(field.HeaderStyle)
            __BuildControl__control56(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control58(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control59(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
            __ctrl.Width = New Unit(70.0R, UnitType.Pixel)
            __ctrl.Wrap = False
        End Sub

        ''' <summary>
        ''' Value Date uses the same format, the same unencoded output and the same 70-pixel
        ''' unwrapped cell as TXN Date, reading the column "Value Date".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control57() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Value Date"
            field.DataField = "Value Date"
            field.HtmlEncode = False
            field.DataFormatString = "{0:dd-MMM-yyyy}"
            __BuildControl__control58(field.HeaderStyle)
            __BuildControl__control59(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control61(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control62(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.Wrap = False
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control60() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Mode"
            field.DataField = "ModeOfTransaction"
            __BuildControl__control61(field.HeaderStyle)
            __BuildControl__control62(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control64(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control65(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Left
            __ctrl.Wrap = False
            __ctrl.Width = New Unit(170.0R, UnitType.Pixel)
        End Sub

        ''' <summary>
        ''' Description reads Narration into a left-aligned 170-pixel cell with wrapping off, so
        ''' long text widens the column instead of breaking across lines.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control63() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Description"
            field.DataField = "Narration"
            __BuildControl__control64(field.HeaderStyle)
            __BuildControl__control65(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control67(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control68(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.Wrap = False
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control66() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Cheque No"
            field.DataField = "Cheque No"
            __BuildControl__control67(field.HeaderStyle)
            __BuildControl__control68(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control70(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control71(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Right
            __ctrl.Wrap = False
        End Sub

        ''' <summary>
        ''' Debit shows the Withdrawal column and Credit shows the Deposit column, both formatted as
        ''' {0:#0.00}. A withdrawal of 250 shows as 250.00, right aligned so the decimals line up.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control69() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Debit"
            field.DataField = "Withdrawal"
            field.DataFormatString = "{0:#0.00}"
            __BuildControl__control70(field.HeaderStyle)
            __BuildControl__control71(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control73(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control74(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Right
            __ctrl.Wrap = False
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control72() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Credit"
            field.DataField = "Deposit"
            field.DataFormatString = "{0:#0.00}"
            __BuildControl__control73(field.HeaderStyle)
            __BuildControl__control74(field.ItemStyle)
            Return field
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control76(__ctrl As TableItemStyle)
            __ctrl.CssClass = "grid-1"
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control77(__ctrl As TableItemStyle)
            __ctrl.HorizontalAlign = HorizontalAlign.Center
            __ctrl.Wrap = False
        End Sub

        ''' <summary>
        ''' Closing Balance has no format string, so its value appears as the data source's own text
        ''' rather than with two fixed decimals.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control75() As BoundField
            Dim field As New BoundField()
            field.HeaderText = "Closing Balance"
            field.DataField = "Closing Balance"
            __BuildControl__control76(field.HeaderStyle)
            __BuildControl__control77(field.ItemStyle)
            Return field
        End Function

        ''' <summary>
        ''' Adds the nine statement columns in display order. Each column's index follows this
        ''' order, from 0 for TXN Date to 8 for Closing Balance.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control50(__ctrl As DataControlFieldCollection)
            Dim dateField As BoundField = __BuildControl__control51()
            __ctrl.Add(dateField)
            Dim numberField As BoundField = __BuildControl__control54()
            __ctrl.Add(numberField)
            Dim valueDateField As BoundField = __BuildControl__control57()
            __ctrl.Add(valueDateField)
            Dim modeField As BoundField = __BuildControl__control60()
            __ctrl.Add(modeField)
            Dim descriptionField As BoundField = __BuildControl__control63()
            __ctrl.Add(descriptionField)
            Dim chequeField As BoundField = __BuildControl__control66()
            __ctrl.Add(chequeField)
            Dim debitField As BoundField = __BuildControl__control69()
            __ctrl.Add(debitField)
            Dim creditField As BoundField = __BuildControl__control72()
            __ctrl.Add(creditField)
            Dim closingBalanceField As BoundField = __BuildControl__control75()
            __ctrl.Add(closingBalanceField)
        End Sub

        ''' <summary>
        ''' Statement grid showing ten rows per page, with explicit columns. Header colors, border
        ''' and centering are set on the grid's HeaderStyle here, while each column's header style
        ''' adds the grid-1 class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxStatementGrid() As GridView
            Dim grid As New GridView()
            uxStatementGrid = grid
            grid.ApplyStyleSheetSkin(Me)
            grid.ID = "uxStatementGrid"
            grid.Width = New Unit(100.0R, UnitType.Percentage)
            grid.AutoGenerateColumns = False
            grid.PageSize = 10
            grid.AllowPaging = True
            grid.HeaderStyle.BackColor = System.Drawing.Color.FromArgb(201, 230, 250)
            grid.HeaderStyle.ForeColor = System.Drawing.Color.FromArgb(39, 80, 148)
            ' A 14-pixel font set on the grid applies to every cell that does not set its own
            ' size.
            grid.Font.Size = New FontUnit(New Unit(14.0R, UnitType.Pixel))
            grid.HeaderStyle.BorderColor = System.Drawing.Color.FromArgb(153, 191, 231)
            grid.HeaderStyle.BorderStyle = BorderStyle.Solid
            grid.HeaderStyle.BorderWidth = New Unit(1.0R, UnitType.Pixel)
            grid.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            __BuildControl__control50(grid.Columns)
            Return grid
        End Function

        ''' <summary>
        ''' The export button starts hidden and has no caption set here. Its look comes from the
        ''' inline Style attribute together with the submit class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxExport() As Button
            Dim exportButton As New Button()
            uxExport = exportButton
            exportButton.ApplyStyleSheetSkin(Me)
            exportButton.ID = "uxExport"
            exportButton.Visible = False
            CType(exportButton, IAttributeAccessor).SetAttribute("Style", "border: 1px Solid #005B9A; color: Black;" & vbCrLf & "                            background-color: #74C2E1; font-size: 12px; height: 30px;")
            exportButton.CssClass = "submit"
            Return exportButton
        End Function

        ''' <summary>
        ''' The mail button is visible from the start, but it can only appear while its parent
        ''' uxStatementDiv is visible.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxSendToMail() As Button
            Dim mailButton As New Button()
            uxSendToMail = mailButton
            mailButton.ApplyStyleSheetSkin(Me)
            mailButton.ID = "uxSendToMail"
            CType(mailButton, IAttributeAccessor).SetAttribute("Style", "color: Black; background-color: #74C2E1; border-color: #005B9A;" & vbCrLf & "                            border-width: 1px; border-style: Solid; font-size: 12px;")
            mailButton.CssClass = "submit"
            mailButton.Text = "Send To Mail"
            Return mailButton
        End Function

        ''' <summary>
        ''' Wraps the statement grid and the export and mail buttons in a fieldset. Visible False
        ''' hides the whole block, children included, until code makes the div visible.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxStatementDiv() As HtmlGenericControl
            Dim statementDiv As New HtmlGenericControl("div")
            uxStatementDiv = statementDiv
            statementDiv.TemplateControl = Me
            statementDiv.ID = "uxStatementDiv"
            statementDiv.Visible = False
            Dim statementGrid As GridView
            Dim exportButton As Button
            Dim mailButton As Button
            Dim parser As IParserAccessor = statementDiv
            ' The grid, the buttons and this markup are children of the div, not of the content
            ' container. That is why they take no index in __RenderContent1 and render only when
            ' the div does.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <fieldset>" & vbCrLf &
                "            <legend>A/c Statement :</legend>" & vbCrLf &
                "            <table cellpadding=""0"" cellspacing=""0"" width=""100%"">" & vbCrLf &
                "                <tr>" & vbCrLf &
                "                    <td class=""grid"">" & vbCrLf &
                "                        "))
            statementGrid = __BuildControluxStatementGrid()
            parser.AddParsedSubObject(statementGrid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf &
                "                </tr>" & vbCrLf &
                "                <tr>" & vbCrLf &
                "                    <td>" & vbCrLf &
                "                        "))
            exportButton = __BuildControluxExport()
            parser.AddParsedSubObject(exportButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            mailButton = __BuildControluxSendToMail()
            parser.AddParsedSubObject(mailButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf &
                "                </tr>" & vbCrLf &
                "            </table>" & vbCrLf &
                "        </fieldset>" & vbCrLf &
                "    "))
            Return statementDiv
        End Function

        ''' <summary>
        ''' Hidden input with the ID uxClientEmailAddress. It starts with no value, and whatever
        ''' value it holds at render time is posted back with the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControluxClientEmailAddress() As HiddenField
            Dim emailField As New HiddenField()
            uxClientEmailAddress = emailField
            emailField.TemplateControl = Me
            emailField.ID = "uxClientEmailAddress"
            emailField.Value = ""
            Return emailField
        End Function

        ''' <summary>
        ''' Content template builder. It creates the fourteen top-level controls and adds them with
        ''' no literals in between, so their Controls indices are 0 to 13 in the order added.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(__ctrl As Control)
            Dim summary As ValidationSummary = __BuildControlvldSummary()
            Dim statementButton As Button
            Dim cancelButton As Button
            Dim printControl As usercontrols_ui_print_ascx
            Dim statementDiv As HtmlGenericControl
            Dim emailField As HiddenField
            Dim messageLabel As Label
            Dim accountGrid As GridView
            Dim byDateRadio As RadioButton
            Dim monthRadio As RadioButton
            Dim sixMonthRadio As RadioButton
            Dim dateRow As HtmlTableRow
            Dim monthRow As HtmlTableRow
            Dim formatList As DropDownList
            Dim parser As IParserAccessor = __ctrl
            ' __RenderContent1 renders by these indices. Inserting, removing or reordering any
            ' AddParsedSubObject call here shifts every later index and must be matched there.
            parser.AddParsedSubObject(summary)
            messageLabel = __BuildControluxMessageInfo()
            parser.AddParsedSubObject(messageLabel)
            accountGrid = __BuildControluxAccoutDetailsGrid()
            parser.AddParsedSubObject(accountGrid)
            byDateRadio = __BuildControlrdobydate()
            parser.AddParsedSubObject(byDateRadio)
            monthRadio = __BuildControlrdoMonth()
            parser.AddParsedSubObject(monthRadio)
            sixMonthRadio = __BuildControlrdoSixMonth()
            parser.AddParsedSubObject(sixMonthRadio)
            dateRow = __BuildControltrdate()
            parser.AddParsedSubObject(dateRow)
            monthRow = __BuildControltrmonth()
            parser.AddParsedSubObject(monthRow)
            formatList = __BuildControluxStatementExportFormat()
            parser.AddParsedSubObject(formatList)
            statementButton = __BuildControluxStatement()
            parser.AddParsedSubObject(statementButton)
            cancelButton = __BuildControluxCancel()
            parser.AddParsedSubObject(cancelButton)
            printControl = __BuildControluxPrint()
            parser.AddParsedSubObject(printControl)
            statementDiv = __BuildControluxStatementDiv()
            parser.AddParsedSubObject(statementDiv)
            emailField = __BuildControluxClientEmailAddress()
            parser.AddParsedSubObject(emailField)
            ' Replaces the container's default rendering with __RenderContent1, which writes all
            ' surrounding markup itself. A child that the delegate does not render by index would
            ' not appear.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent1))
        End Sub

        ''' <summary>
        ''' Writes the content area, placing each control by index between literal text and resource
        ''' slices. Every index from 0 to 13 is rendered exactly once.
        ''' </summary>
        Private Sub __RenderContent1(__w As HtmlTextWriter, parameterContainer As Control)
            __w.Write(vbCrLf & "    ")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "    ")
            parameterContainer.Controls(1).RenderControl(__w)
            ' Opens the client script. RadioCheck, called from each grid row's radio, looks up the
            ' account grid by the ClientID written next; that ClientID can differ from the server
            ' ID because the grid sits inside the master page.
            __w.Write(vbCrLf & vbCrLf & "    <script type=""text/javascript"">" & vbCrLf &
                "        function RadioCheck(rb) {" & vbCrLf &
                "            var gv = document.getElementById(""")
            ' ClientID is read at render time, after the control is in the tree, so it includes
            ' the naming-container prefixes from the master page and the content placeholder.
            __w.Write(uxAccoutDetailsGrid.ClientID)
            ' The resource slices are contiguous. 0 plus 714 is 714, 714 plus 835 is 1549, and the
            ' following slices start at 1819, 2220 and 2532, ending at 3206, so the resource text
            ' is written as one unbroken sequence.
            Me.WriteUTF8ResourceString(__w, 0, 714, True)
            parameterContainer.Controls(2).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 714, 835, True)
            parameterContainer.Controls(3).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1549, 270, True)
            parameterContainer.Controls(4).RenderControl(__w)
            ' Literal markup between the month radio, Controls(4), and the six-month radio,
            ' Controls(5). It includes the Last 6 Months caption for that option.
            __w.Write(vbCrLf & "                        </td>" & vbCrLf &
                "                        <td align=""right"">" & vbCrLf &
                "                            <span>Last 6 Months</span>" & vbCrLf &
                "                        </td>" & vbCrLf &
                "                        <td style=""text-align: Left;"">" & vbCrLf &
                "                            ")
            parameterContainer.Controls(5).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 1819, 401, True)
            ' Controls(6) and Controls(7) are the date row and the month row, written with literal
            ' whitespace between them.
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "                    " & vbCrLf & "                        ")
            parameterContainer.Controls(7).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 2220, 312, True)
            parameterContainer.Controls(8).RenderControl(__w)
            __w.Write(vbCrLf & "                        </td>" & vbCrLf &
                "                    </tr>" & vbCrLf &
                "                </table>" & vbCrLf &
                "            </div>" & vbCrLf &
                "            <div id=""ButtonDiv"" style=""text-align: center"">" & vbCrLf &
                "                ")
            ' Controls 9, 10 and 11 are the Statement button, the Cancel button and the print
            ' control, written inside ButtonDiv.
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write(vbCrLf & "                ")
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write(vbCrLf & "            </div>" & vbCrLf &
                "        </fieldset>" & vbCrLf &
                "    </div>" & vbCrLf &
                "    ")
            ' Controls(12) is the statement div, written after the main fieldset closes.
            ' Controls(13), the hidden e-mail field, follows, and then the final resource slice.
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write(vbCrLf & "    ")
            parameterContainer.Controls(13).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 2532, 674, True)
        End Sub

        ''' <summary>
        ''' Sets the master page, title and theme on the page before registering the content
        ''' template. This runs in FrameworkInitialize, before PreInit ends, which is when the
        ''' master page and theme must be set.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As accountstatement_urban_aspx)
            __ctrl.MasterPageFile = "~/HelpDesk.master"
            __ctrl.Title = "Account Statement"
            __ctrl.Theme = "bank_theme1"
            ' InitializeCulture runs before any controls exist, so culture-dependent output uses
            ' the culture it sets. This includes the dd-MMM-yyyy month names and the decimal
            ' separator in #0.00.
            InitializeCulture()
            ' Only a template builder is registered here. The content controls are created later,
            ' when the master page instantiates the CPH_HelpDesk placeholder.
            AddContentTemplate("CPH_HelpDesk", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' Order matters here. The resource pointer is set before the tree is built, because
        ''' rendering later reads from it, and the file dependencies are attached after the tree.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so form, query string and cookie values read later in
            ' this request are checked.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a constant, so every instance of this page type reports the same hash. The page
        ''' framework uses this hash when validating view state.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -96935181
        End Function

        ''' <summary>
        ''' Passes straight to the base Page, which runs the full page lifecycle for the request.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
