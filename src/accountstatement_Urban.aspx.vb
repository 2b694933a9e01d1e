Option Explicit On
Imports Pelravia.Bank
Imports MelleLio.WsHelpDesk.Proxy
Imports System.Collections.Generic
Imports Pelravia.UserControls
Imports System.Text
Imports Pelravia.DBConnect
Imports System.Net.Mail
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports ShoppingCart
Imports System.Web
Imports Pelravia.Notification
Imports AdDataAccessComponent
Imports Pelravia.SecurityHelper

Partial Class AccountStatement
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Web service client shared by every handler on the page; it supplies the year list, the
    ''' ledger rows and the client address used by the statement report.
    ''' </summary>
    Dim proxyClient As New ClientClient()
    Dim proxyAppGlo As New AppGlobalClient()

    Protected Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
        Try
            ' Points the print control at the statement grid's client-side ID so that it prints
            ' that grid; this is set at Init, before Load and any postback handlers run.
            Me.uxPrint.GridToPrintClientID = Me.uxStatementGrid.ClientID
        Catch ex As Exception
            Pelravia.UserControls.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim errMsg As String = String.Empty
        Try
            GetBankName()
            ' Caches the response on the server only and keeps it out of browser history, so Back
            ' does not bring up a statement page from the browser's own store.
            Response.Cache.SetCacheability(HttpCacheability.Server)
            Response.Cache.SetAllowResponseInBrowserHistory(False)
            ' Only the first visit binds the account list and sets the defaults: the last ten days
            ' as the date range, date-range mode selected, and the month and year lists disabled
            ' until month mode is chosen.
            If Not IsPostBack Then
                MessageBox.Show(String.Empty)
                Dim dsBasicInfo As New DataSet()

                BindAccountGrid()
                Me.uxFromDate.Text = Now.Date.AddDays(-10)
                Me.uxToDate.Text = Now.Date
                Me.rdobydate.Checked = True
                ddlMonth.Enabled = False
                ddlyear.Enabled = False
                bindyeartable()
            End If

            ' Runs on every request, postbacks included, so ViewState("AccountId") always follows
            ' the account whose radio button is checked. If more than one row is checked, the last
            ' one wins.
            If (uxAccoutDetailsGrid.Rows.Count > 0) Then
                Dim row As Integer
                For row = 0 To uxAccoutDetailsGrid.Rows.Count - 1

                    If TryCast(uxAccoutDetailsGrid.Rows(row).Cells(0).FindControl("uxselectrdo"), RadioButton).Checked = True Then

                        Me.ViewState("AccountId") = TryCast(uxAccoutDetailsGrid.Rows(row).Cells(0).FindControl("hidgridaccountId"), HiddenField).Value
                    End If
                Next
            End If
            ' A request whose filename parameter resolves to an existing file under the temp
            ' folder is treated as a finished PDF waiting to be mailed. The client's address is
            ' fetched into the hidden field, and the file is sent only when that field is not
            ' empty.
            If IsFileExist() = True Then
                'fetching the client EmailAddress 
                IsClientEmailAvailable(Val(Me.ViewState("AccountId")), Val(SessionHelper.SelectedAccountOrgElementId))
                If Not String.IsNullOrEmpty(Me.uxClientEmailAddress.Value) Then
                    SendMail(Me.uxClientEmailAddress.Value, errMsg)
                End If
            End If
            ' SendMail deletes the file only after a successful send. If the file is still here,
            ' the send failed or no address was found, so it is removed and the error text
            ' captured by SendMail is appended to the message.
            If IsFileExist() = True Then
                File.Delete(GetTempFilePath())
                MessageBox.Show("There is some problem while sending the mail,please try again." + errMsg)
            End If
        Catch ex As Exception

            Pelravia.UserControls.MessageBox.Show(ex.Message)
        End Try

    End Sub

    Protected Sub rdobydate_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdobydate.CheckedChanged
        Try
            ' Date-range mode shows the from/to date boxes and their labels, and locks the month
            ' and year lists. clearall resets those lists first, so a stale month choice is never
            ' carried over.
            If Me.rdobydate.Checked = True Then
                Call clearall()
                uxFromDate.Visible = True
                uxToDate.Visible = True
                lbltrdatetran.Visible = True
                lblstartdate.Visible = True
                lblEnddate.Visible = True
                Me.ddlMonth.Enabled = False
                Me.ddlyear.Enabled = False
            End If
        Catch ex As Exception

            Pelravia.UserControls.MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the year list from the service, using Year_Name as the text and ID as the value. If
    ''' the service returns no rows, the list keeps whatever items it already had.
    ''' </summary>
    Protected Sub bindyeartable()
        Dim ds As New DataSet
        ' Indexes Tables(0) directly, so the service must return at least one table.
        ds = proxyClient.getYear()
        If ds.Tables(0).Rows.Count > 0 Then
            Me.ddlyear.DataSource = ds
            Me.ddlyear.DataTextField = "Year_Name"
            Me.ddlyear.DataValueField = "ID"
            Me.ddlyear.DataBind()
        End If
    End Sub

    Protected Sub rdoMonth_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdoMonth.CheckedChanged
        Try


            ' Month mode hides the date-range inputs and enables the month and year lists, which
            ' uxStatement_Click then reads to build whole-month bounds.
            If Me.rdoMonth.Checked = True Then
                Call clearall()
                uxFromDate.Visible = False
                uxToDate.Visible = False
                lbltrdatetran.Visible = False
                lblstartdate.Visible = False
                lblEnddate.Visible = False
                Me.ddlMonth.Enabled = True
                Me.ddlyear.Enabled = True
            End If
        Catch ex As Exception

            Pelravia.UserControls.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Protected Sub rdoSixMonth_CheckedChanged(sender As Object, e As System.EventArgs) Handles rdoSixMonth.CheckedChanged
        Try


            ' The six-month option needs no user input; uxStatement_Click computes its range from
            ' the current date, so both the date boxes and the month/year lists are hidden or
            ' disabled.
            If Me.rdoSixMonth.Checked = True Then
                Call clearall()
                Me.ddlMonth.Enabled = False
                Me.ddlyear.Enabled = False
                uxFromDate.Visible = False
                uxToDate.Visible = False
                lbltrdatetran.Visible = False
                lblstartdate.Visible = False
                lblEnddate.Visible = False

            End If
        Catch ex As Exception

            Pelravia.UserControls.MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Maps 1 to 11 to three-letter English month names. Every other value, including 0, 13 and
    ''' negative numbers, falls to the Else branch and returns "Dec".
    ''' </summary>
    Protected Function getMonthname(monthNo As Integer) As String
        Dim shortName As String
        If monthNo = 1 Then
            shortName = "Jan"
        ElseIf monthNo = 2 Then
            shortName = "Feb"
        ElseIf monthNo = 3 Then
            shortName = "Mar"
        ElseIf monthNo = 4 Then
            shortName = "Apr"
        ElseIf monthNo = 5 Then
            shortName = "May"
        ElseIf monthNo = 6 Then
            shortName = "Jun"
        ElseIf monthNo = 7 Then
            shortName = "Jul"
        ElseIf monthNo = 8 Then
            shortName = "Aug"
        ElseIf monthNo = 9 Then
            shortName = "Sep"
        ElseIf monthNo = 10 Then
            shortName = "Oct"
        ElseIf monthNo = 11 Then
            shortName = "Nov"
        Else
            shortName = "Dec"
        End If
        Return shortName
    End Function

    ''' <summary>
    ''' Builds the statement for the selected account in one of three modes (last six months, a
    ''' chosen month, or a date range). It fetches ledger rows through GetLedger, keeps them in
    ''' ViewState for paging, export and mail, and sets the export button label from the chosen
    ''' format.
    ''' </summary>
    Protected Sub uxStatement_Click(sender As Object, e As System.EventArgs) Handles uxStatement.Click
        Dim accOption As New AdDataAccessOptions
        Dim parameter As New Dictionary(Of String, Object)
        Dim errMsg As String = String.Empty
        Dim dsAccountDetails As New DataSet

        Try
            Me.uxStatementGrid.DataSource = Nothing
            uxStatementGrid.DataBind()
            Dim ds As DataSet
            Dim dvAccDetail As DataView
            ' The account row is taken from the session account list, filtered by the AccountId
            ' kept in Page_Load. Its first row supplies the OrgElementId for every GetLedger call,
            ' so an AccountId with no matching row fails at Rows(0).
            ds = DirectCast(Session("HelpDesk_AccountList"), DataSet)
            dvAccDetail = New DataView(ds.Tables("Account"), String.Format("AccountID={0}", Me.ViewState("AccountId")), "", DataViewRowState.CurrentRows)
            Dim dtAccDetails As DataTable = dvAccDetail.ToTable
            ' Kept in ViewState so that uxExport_Click and uxSendToMail_Click can pass the
            ' customer, branch and account fields to the report on a later postback.
            Me.ViewState("dtAccDetails") = dtAccDetails
            Dim currentMonth As String
            Dim lastSixMonth As String
            Dim monthno As Integer
            Dim monthnolastSix As Integer
            ' With no account rows the click returns without a message.
            If Me.uxAccoutDetailsGrid.Rows.Count > 0 Then
                If Me.rdoSixMonth.Checked = True Then
                    currentMonth = System.DateTime.Now.ToString("MM/dd/yyyy")
                    monthno = Month(System.DateTime.Now)
                    ' Rebuilds the MM/dd/yyyy text as dd-Mon-yyyy: characters 3-4 are the day and
                    ' 6-9 the year. For example, day 15 of month 03 becomes "15-Mar-" followed by
                    ' the four-digit year.
                    currentMonth = currentMonth.Substring(3, 2) + "-" + getMonthname(monthno) + "-" + currentMonth.Substring(6, 4)

                    lastSixMonth = System.DateTime.Now.AddMonths(-6).ToString("MM/dd/yyyy")
                    monthnolastSix = Month(System.DateTime.Now.AddMonths(-6))
                    ' The lower bound is the same calendar day six months back, formatted the same
                    ' way. AddMonths clamps to the last valid day, so day 31 in a month whose
                    ' sixth-previous month has 30 days gives day 30.
                    lastSixMonth = lastSixMonth.Substring(3, 2) + "-" + getMonthname(monthnolastSix) + "-" + lastSixMonth.Substring(6, 4)
                    dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), lastSixMonth, currentMonth)

                ElseIf Me.rdoMonth.Checked = True Then
                    ' A year value of "0" means no year is chosen. The month is not checked the
                    ' same way: any month value other than "1" to "11" falls through to December.
                    If Me.ddlyear.SelectedValue = "0" Then
                        MessageBox.Show("Please Select Year")
                        Return
                    ElseIf Me.ddlMonth.SelectedValue = "1" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Jan-" + Me.ddlyear.SelectedItem.Text, "31-Jan-" + Me.ddlyear.SelectedItem.Text)
                    ElseIf Me.ddlMonth.SelectedValue = "2" Then
                        ' February ends on the 29th only when the selected year text, read as an
                        ' integer, is a leap year; otherwise it ends on the 28th.
                        If Date.IsLeapYear(CInt(Me.ddlyear.SelectedItem.Text)) Then
                            dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Feb-" + Me.ddlyear.SelectedItem.Text, "29-Feb-" + Me.ddlyear.SelectedItem.Text)
                        Else
                            dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Feb-" + Me.ddlyear.SelectedItem.Text, "28-Feb-" + Me.ddlyear.SelectedItem.Text)
                        End If
                    ElseIf Me.ddlMonth.SelectedValue = "3" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Mar-" + Me.ddlyear.SelectedItem.Text, "31-Mar-" + Me.ddlyear.SelectedItem.Text)
                    ElseIf Me.ddlMonth.SelectedValue = "4" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Apr-" + Me.ddlyear.SelectedItem.Text, "30-Apr-" + Me.ddlyear.SelectedItem.Text)
                    ElseIf Me.ddlMonth.SelectedValue = "5" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-May-" + Me.ddlyear.SelectedItem.Text, "31-May-" + Me.ddlyear.SelectedItem.Text)
                    ElseIf Me.ddlMonth.SelectedValue = "6" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Jun-" + Me.ddlyear.SelectedItem.Text, "30-Jun-" + Me.ddlyear.SelectedItem.Text)
                    ElseIf Me.ddlMonth.SelectedValue = "7" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Jul-" + Me.ddlyear.SelectedItem.Text, "31-Jul-" + Me.ddlyear.SelectedItem.Text)
                    ElseIf Me.ddlMonth.SelectedValue = "8" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Aug-" + Me.ddlyear.SelectedItem.Text, "31-Aug-" + Me.ddlyear.SelectedItem.Text)
                    ElseIf Me.ddlMonth.SelectedValue = "9" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Sep-" + Me.ddlyear.SelectedItem.Text, "30-Sep-" + Me.ddlyear.SelectedItem.Text)
                    ElseIf Me.ddlMonth.SelectedValue = "10" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Oct-" + Me.ddlyear.SelectedItem.Text, "31-Oct-" + Me.ddlyear.SelectedItem.Text)
                    ElseIf Me.ddlMonth.SelectedValue = "11" Then
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Nov-" + Me.ddlyear.SelectedItem.Text, "30-Nov-" + Me.ddlyear.SelectedItem.Text)
                    Else
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), "01-Dec-" + Me.ddlyear.SelectedItem.Text, "31-Dec-" + Me.ddlyear.SelectedItem.Text)
                    End If
                Else
                    ' Date-range checks run in this order: neither date may be in the future, the
                    ' span may not exceed one year, and the start may not be after the end. Each
                    ' failure shows its message and returns before GetLedger is called.
                    If DateTime.Now < DateTime.Parse(Me.uxToDate.Text) Or DateTime.Now < DateTime.Parse(Me.uxFromDate.Text) Then
                        MessageBox.Show("From Date OR To Date can not be greater than todays date.")
                        Return
                    ElseIf (DateTime.Parse(Me.uxFromDate.Text).AddYears(1).Date < DateTime.Parse(Me.uxToDate.Text)) Then
                        MessageBox.Show("Statement can not be issue for more than 1 year.")
                        Return
                    ElseIf (DateTime.Parse(Me.uxFromDate.Text) > DateTime.Parse(Me.uxToDate.Text)) Then
                        MessageBox.Show("From date can not be greater than To date.")
                        Return
                    Else
                        ' The raw text of the date boxes is passed to the service unchanged;
                        ' DateTime.Parse above only validates it.
                        dsAccountDetails = proxyClient.GetLedger(CInt(dtAccDetails.Rows(0)("OrgElementId").ToString()), Me.ViewState("AccountId"), Me.uxFromDate.Text, Me.uxToDate.Text)
                    End If
                End If

                ' A result counts as usable only if it is not Nothing, has a table, and that first
                ' table has rows; anything else is reported as "Record does not exists." and the
                ' statement area is hidden.
                If (dsAccountDetails IsNot Nothing) AndAlso (dsAccountDetails.Tables.Count > 0 AndAlso dsAccountDetails.Tables(0).Rows.Count > 0) Then
                    Me.ViewState("Ledger") = dsAccountDetails
                    ' Only PDF, Excel and unformatted Excel (ExcelRecord) get a labelled export
                    ' button; any other selected format hides it.
                    Select Case Me.uxStatementExportFormat.SelectedValue
                        Case CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                            uxExport.Text = "Save as PDF"
                            uxExport.Visible = True
                        Case CrystalDecisions.Shared.ExportFormatType.Excel
                            uxExport.Text = "Save as Excel"
                            uxExport.Visible = True
                        Case CrystalDecisions.Shared.ExportFormatType.ExcelRecord
                            uxExport.Text = "Save as Excel Unformatted"
                            uxExport.Visible = True
                        Case Else
                            uxExport.Visible = False
                    End Select
                    uxPrint.Visible = True
                    Me.uxStatementDiv.Visible = True
                    uxStatementGrid.DataSource = dsAccountDetails.Tables(0)
                    uxStatementGrid.DataBind()
                    MessageBox.Show("")
                Else
                    uxStatementGrid.DataSource = Nothing
                    uxStatementGrid.DataBind()
                    MessageBox.Show("Record does not exists.")
                    uxPrint.Visible = False
                    Me.uxStatementDiv.Visible = False
                    Return
                End If
            Else
                Return
            End If
        Catch ex As Exception

            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Export works only after a successful statement click has stored the ledger; otherwise the
    ''' click does nothing.
    ''' </summary>
    Protected Sub uxExport_Click(sender As Object, e As EventArgs) Handles uxExport.Click
        If Me.ViewState("Ledger") IsNot Nothing Then
            ' The export option "Export" is passed to AccountStatementReport, which redirects to
            ' the viewer with the selected format.
            AccountStatementReport(DirectCast(Me.ViewState("dtAccDetails"), DataTable), DirectCast(Me.ViewState("Ledger"), DataSet), uxStatementExportFormat.SelectedValue, "Export")
        End If
    End Sub

    Protected Sub uxSendToMail_Click(sender As Object, e As EventArgs) Handles uxSendToMail.Click
        ' Fills the hidden uxClientEmailAddress field; the branch below checks that field, not the
        ' function's return value.
        IsClientEmailAvailable(Val(Me.ViewState("AccountId")), Val(SessionHelper.SelectedAccountOrgElementId))
        If Not String.IsNullOrEmpty(Me.uxClientEmailAddress.Value) Then
            If Me.ViewState("Ledger") IsNot Nothing Then
                ' Mailing always renders a PDF with the export option "LocalDisk". The mail itself
                ' is sent later, by Page_Load, when a request arrives with a filename parameter
                ' that points to an existing temp file.
                AccountStatementReport(DirectCast(Me.ViewState("dtAccDetails"), DataTable), DirectCast(Me.ViewState("Ledger"), DataSet), CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, "LocalDisk")
            End If
        Else
            MessageBox.Show("Your Email address is not Configured.")
        End If
    End Sub

    Protected Sub uxCancel_Click(sender As Object, e As EventArgs) Handles uxCancel.Click
        ' Cancel clears the statement and its ViewState, puts the date range back to the last ten
        ' days and resets the export format to its first entry. The statement mode and the
        ' selected account are left as they are.
        clear()
        Me.uxFromDate.Text = Now.Date.AddDays(-10)
        Me.uxToDate.Text = Now.Date
        uxStatementExportFormat.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Binds the session account list to the account grid and checks the radio button on the first
    ''' row. This needs the session dataset to contain an Account table with at least one row,
    ''' otherwise Rows(0) throws.
    ''' </summary>
    Public Sub BindAccountGrid()
        Dim ds As DataSet
        Dim uxselectrdo As RadioButton
        Dim orgElementIdHidden As HiddenField
        ds = DirectCast(Session("HelpDesk_AccountList"), DataSet)
        uxAccoutDetailsGrid.DataSource = ds.Tables("Account")
        uxAccoutDetailsGrid.DataBind()

        uxselectrdo = DirectCast(Me.uxAccoutDetailsGrid.Rows(0).Cells(0).FindControl("uxselectrdo"), RadioButton)
        orgElementIdHidden = DirectCast(Me.uxAccoutDetailsGrid.Rows(0).Cells(0).FindControl("uxOrgElementIdHidden"), HiddenField)
        uxselectrdo.Checked = True
    End Sub
    ''' <summary>
    ''' Fills the session-held ReportAttributes with the report file, dataset and parameters, then
    ''' redirects to CrystalViewer.aspx with the export format and option in the query string. Every
    ''' caller passes the ledger and account table saved by uxStatement_Click.
    ''' </summary>
    Private Sub AccountStatementReport(dtAccDetails As DataTable, dataSourceLedgerReport As DataSet, exportFormat As Int32, Optional exportOption As String = "")

        Dim row As Integer
        Dim errMsg As String = Nothing
        Dim accOption As New AdDataAccessOptions
        Dim parameter As New Dictionary(Of String, Object)
        Dim dsClientAddress As New DataSet
        Dim ds As New DataSet
        Dim reportAttributes As ReportAttributes = SessionHelper.ReportAttributes

        Try
            Dim org_element_id As Integer
            ' The org element ID is read from the grid's DataKeys for the checked row; if no row
            ' is checked it stays 0.
            For rowIndex As Integer = 0 To uxAccoutDetailsGrid.Rows.Count - 1
                Dim uxselectrdo As RadioButton = CType(uxAccoutDetailsGrid.Rows(rowIndex).Cells(0).FindControl("uxselectrdo"), RadioButton)
                If uxselectrdo.Checked = True Then
                    org_element_id = Convert.ToInt32(uxAccoutDetailsGrid.DataKeys(rowIndex).Item("OrgElementId"))
                End If
            Next


            dsClientAddress = proxyClient.GetClientAddress(org_element_id, Me.ViewState("AccountId"))
            Dim BranchName = String.Format("({0}) {1}", dtAccDetails.Rows(0)("BranchCode"), dtAccDetails.Rows(0)("BranchName"))

            ' The parameter collection lives in the session object, so it is cleared first;
            ' otherwise parameters left from an earlier report would remain alongside the new
            ' ones.
            reportAttributes.ReportParameter.Clear()
            reportAttributes.ReportSource = New ReportDocument
            reportAttributes.ReportId = CInt(Request("reportid"))
            reportAttributes.ReportTitle = "Account Statement"
            reportAttributes.ReportParameter.Add("ReportNo", "111")
            reportAttributes.ReportParameter.Add("@BankName", GetBankName())
            reportAttributes.ReportBranchName = BranchName
            reportAttributes.DataSet = dataSourceLedgerReport
            If Not String.IsNullOrEmpty(errMsg) Then
                Throw New ApplicationException(errMsg)
            End If

            ' The report file name is appended directly to App_Path, so App_Path must already end
            ' with a path separator.
            Dim path As String = String.Concat(reportAttributes.App_Path, "AccountStatement_Urban.rpt")
            reportAttributes.ReportPath = path
            ' The report's From/To parameters always come from the date boxes, whichever statement
            ' mode produced the ledger.
            reportAttributes.ReportParameter.Add("FromDt", uxFromDate.Text)
            reportAttributes.ReportParameter.Add("ToDt", uxToDate.Text)
            reportAttributes.ReportParameter.Add("@Name", dtAccDetails.Rows(0)("CustomerName"))
            reportAttributes.ReportParameter.Add("@Head", dtAccDetails.Rows(0)("HeadName"))
            reportAttributes.ReportParameter.Add("@AccNo", dtAccDetails.Rows(0)("FullAccountNumber"))
            reportAttributes.ReportParameter.Add("@Address", dtAccDetails.Rows(0)("Address"))

            reportAttributes.ReportParameter.Add("CustomerID", dtAccDetails.Rows(0)("CustomerID"))
            reportAttributes.ReportParameter.Add("FatherName", dtAccDetails.Rows(0)("FatherName"))
            reportAttributes.ReportParameter.Add("MotherName", dtAccDetails.Rows(0)("MotherName"))
            reportAttributes.ReportParameter.Add("SpouseName", dtAccDetails.Rows(0)("SpouseName"))
            reportAttributes.ReportParameter.Add("CityName", dtAccDetails.Rows(0)("CityName"))
            reportAttributes.ReportParameter.Add("StateName", dtAccDetails.Rows(0)("StateName"))
            reportAttributes.ReportParameter.Add("IFSCCode", dtAccDetails.Rows(0)("IFSCCode"))

            reportAttributes.ReportParameter.Add("IsLoanStatement", False)
            ' The telephone and account-status parameters are added only when the address lookup
            ' returns a row. An empty or DBNull value is passed as an empty string.
            If Not (dsClientAddress Is Nothing) AndAlso dsClientAddress.Tables(0).Rows.Count > 0 Then
                If Not String.IsNullOrEmpty(dsClientAddress.Tables(0).Rows(0)("TelephoneNumber").ToString()) Then
                    reportAttributes.ReportParameter.Add("@telno", dsClientAddress.Tables(0).Rows(0)("TelephoneNumber").ToString())
                Else
                    reportAttributes.ReportParameter.Add("@telno", String.Empty)
                End If

                If Not String.IsNullOrEmpty(dsClientAddress.Tables(0).Rows(0)("accountStatusCode").ToString()) Then
                    reportAttributes.ReportParameter.Add("AccountStatus", dsClientAddress.Tables(0).Rows(0)("accountStatusCode").ToString())
                Else
                    reportAttributes.ReportParameter.Add("AccountStatus", String.Empty)
                End If
            End If
            Response.Redirect(String.Format("CrystalViewer.aspx?format={0}&exportOption={1}", exportFormat.ToString(), exportOption))


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            row = 0
        End Try
        reportAttributes = Nothing
    End Sub

    ''' <summary>
    ''' Reads the IS_APPLY_VALUEDATE_LOGIC bank variable and returns True only when its value
    ''' converts with Val to exactly 1. A missing row, a NULL value (turned into 0 by isnull) and
    ''' any exception all give False.
    ''' </summary>
    Private Function ShowValueDateColumn() As Boolean
        Dim getvaluedate_logic As Boolean = False
        Dim value_dateDs As New DataSet
        Dim accOption As New AdDataAccessOptions
        Dim query As New StringBuilder
        Try
            accOption.Query = String.Format("SELECT isnull(Value,0) FROM dbo.g_BankVariables WHERE NAME = 'IS_APPLY_VALUEDATE_LOGIC'")
            ' The connection string name is taken from ViewState("Connection"); if that entry is
            ' absent, ToString throws and the Catch returns False.
            accOption.ConnectionInfo = New AdConnectionInfo(Me.ViewState("Connection").ToString)
            value_dateDs = AdDataAccessComponent.Select(accOption)
            If value_dateDs.Tables(0).Rows.Count = 0 Then
                getvaluedate_logic = False
                Return getvaluedate_logic
            End If
            If Val(value_dateDs.Tables(0).Rows(0)(0)) = 1 Then
                getvaluedate_logic = True
            Else
                getvaluedate_logic = False
            End If
            Return getvaluedate_logic
        Catch ex As Exception
            Return False
        End Try

    End Function


    Private Function GetBankName() As String
        Dim bankName As String = String.Empty
        Dim ds As New DataSet
        Dim accOption As New AdDataAccessOptions
        Dim query As New StringBuilder
        Try
            accOption.Query = String.Format("SELECT value  FROM  g_bankvariables WHERE name='BANK_NAME'")
            accOption.ConnectionInfo = New AdConnectionInfo("BankHoConnectionString")
            ds = AdDataAccessComponent.Select(accOption)
            If ds.Tables(0).Rows.Count <> 0 Then
                bankName = ds.Tables(0).Rows(0)("value")
            End If
            Return bankName
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Mails the temp file named by the request to toEmailAddress, using the help desk's SMTP
    ''' settings from getEmailConfig. Any failure is caught and its message is written to errorMsg
    ''' by reference, which Page_Load appends to its error text.
    ''' </summary>
    Private Sub SendMail(ByVal toEmailAddress As String,
                               ByRef errorMsg As String)
        Dim attch As Attachment
        Dim ds As New DataSet
        Dim filename As String
        Dim msg As MailMessage
        Dim message As New StringBuilder
        Dim client As SmtpClient
        Dim emailFrom As String
        Dim emailTo As String
        Dim password As String
        Dim hostName As String
        Dim port As Integer
        Dim enablessl As Boolean
        Dim byteArray As Byte()
        ds = New DataSet
        filename = GetTempFilePath()


        Try
            Dim AuthProxy As New AuthenticationClient
            Dim text As String
            Dim client_key As String
            ds = AuthProxy.getEmailConfig()
            ' Row 0 of the configuration must exist and have a non-empty EmailId; otherwise the
            ' send is abandoned with an ApplicationException, which becomes errorMsg.
            If IsDBNull(ds.Tables(0).Rows(0)("EmailId")) OrElse String.IsNullOrEmpty(ds.Tables(0).Rows(0)("EmailId")) Then
                Throw New ApplicationException("Cannot send the Email ,Help Desk Email-ID is not Configured.")
            End If
            emailFrom = ds.Tables(0).Rows(0)("EmailId").ToString()
            Dim subject As String = "Account Statement"
            message = New StringBuilder
            message.Append("<br>This is Mail for Account Statement<br>")
            attch = New System.Net.Mail.Attachment(filename)
            msg = New MailMessage(emailFrom, toEmailAddress, subject, message.ToString)
            msg.Attachments.Add(attch)

            msg.Priority = MailPriority.High
            msg.IsBodyHtml = True
            ' The SMTP host, SSL flag, port and password all come from the same configuration row.
            ' The account name used in the credentials is the sender address itself.
            client = New SmtpClient(ds.Tables(0).Rows(0)("SmtpClient").ToString())
            client.UseDefaultCredentials = True
            client.DeliveryMethod = SmtpDeliveryMethod.Network

            emailTo = ds.Tables(0).Rows(0)("EmailId").ToString()
            hostName = ds.Tables(0).Rows(0)("SmtpClient").ToString()
            enablessl = (ds.Tables(0).Rows(0).Item("IsEnableSsl").ToString())
            byteArray = CType(ds.Tables(0).Rows(0)("Password"), Byte())
            client_key = "Password"
            ' Each zero byte lowers the decode length by one, and only the first length bytes are
            ' decoded. Trailing zero padding is therefore dropped: an 8-byte value ending in 2
            ' zero bytes decodes its first 6.
            Dim length As Int32 = byteArray.Length
            For i As Integer = 0 To byteArray.Length - 1
                If byteArray(i) = Nothing Then
                    length = length - 1
                End If
            Next
            password = String.Empty
            text = Encoding.UTF8.GetString(byteArray, 0, length)
            ' The decoded text is decrypted with the SecurityHelper Cryptography.Decrypt routine
            ' before it is used as the SMTP password.
            password = Pelravia.SecurityHelper.Cryptography.Decrypt(text, True)
            ' When PortNumber is DBNull, port keeps its default of 0, and 0 is still assigned to
            ' client.Port below.
            If Not (IsDBNull(ds.Tables(0).Rows(0)("PortNumber"))) Then
                port = CInt(ds.Tables(0).Rows(0)("PortNumber").ToString())
            End If
            client.Credentials = New Net.NetworkCredential(emailTo, password)
            client.Port = port
            client.Host = hostName
            client.EnableSsl = enablessl
            client.Send(msg)
            ' The attachment and message are disposed before the delete so that the file is no
            ' longer held open. The pause gives that release time to finish before File.Delete
            ' runs.
            attch.Dispose()
            msg.Dispose()
            System.Threading.Thread.Sleep(1000)
            ' The file is deleted only here, after a successful send. On failure it stays, and
            ' Page_Load's second IsFileExist check removes it and reports the error.
            If IsFileExist() = True Then
                File.Delete(filename)
            End If
            MessageBox.Show("Statement is send to your email address.")
        Catch ex As Exception
            errorMsg = ex.Message
        Finally
            If attch IsNot Nothing Then attch.Dispose()
            If msg IsNot Nothing Then msg.Dispose()
            System.Threading.Thread.Sleep(1000)
        End Try

    End Sub
    ''' <summary>
    ''' True only when the request has a filename parameter, GetTempFilePath accepts it, and a file
    ''' exists at the resolved path.
    ''' </summary>
    Private Function IsFileExist() As Boolean
        Dim IsExists As Boolean = False
        If (Request("filename") IsNot Nothing) Then
            Dim filename As String = GetTempFilePath()
            If filename IsNot Nothing AndAlso System.IO.File.Exists(filename) Then
                IsExists = True
            End If
        End If
        Return IsExists
    End Function

    ''' <summary>
    ''' Resolves the filename request parameter against the system temp folder. It returns Nothing
    ''' when the parameter is absent, when the resolved path is outside that folder, or when path
    ''' resolution throws.
    ''' </summary>
    Private Function GetTempFilePath() As String
        Dim requestedName As String = Request("filename")
        If requestedName Is Nothing Then Return Nothing
        Try
            Dim baseFolder As String = System.IO.Path.GetFullPath(System.IO.Path.GetTempPath())
            ' The trailing separator is added so that the prefix check below matches only entries
            ' inside the temp folder, not a sibling folder whose name starts with the same text.
            If Not baseFolder.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                baseFolder &= System.IO.Path.DirectorySeparatorChar
            End If
            Dim fullPath As String = System.IO.Path.GetFullPath(baseFolder & requestedName)
            ' GetFullPath collapses segments such as "..", so a name like "..\x.pdf" resolves to a
            ' path above the temp folder, fails this prefix test, and gives Nothing.
            If Not fullPath.StartsWith(baseFolder, StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Return fullPath
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up the logged-in client's email address and, when it is non-null and non-empty, writes
    ''' it to the hidden uxClientEmailAddress field and returns True. No rows, a null or empty
    ''' address, or an exception (which is shown in the message box) all return False.
    ''' </summary>
    Protected Function IsClientEmailAvailable(ByVal accountId As Int32,
                                           ByVal orgElementID As Int32) As Boolean
        Dim boolstate As Boolean
        Dim ds As New DataSet
        Dim query As New StringBuilder
        Dim IsMailConfigured As Boolean = False
        Try
            Dim AuthProxy As New AuthenticationClient
            ' The lookup is keyed on SessionHelper.LoggedInClientId; accountId and orgElementID
            ' play no part in the query shown here.
            ds = AuthProxy.getEmailID(SessionHelper.LoggedInClientId)
            If (ds IsNot Nothing) AndAlso (ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0) Then
                If (Not (IsDBNull(ds.Tables(0).Rows(0)("Email"))) AndAlso Not (String.IsNullOrEmpty(ds.Tables(0).Rows(0)("Email")))) Then
                    IsMailConfigured = True
                    uxClientEmailAddress.Value = ds.Tables(0).Rows(0)("Email")
                End If

            End If
            boolstate = IsMailConfigured
            Return boolstate
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return boolstate
    End Function

    ''' <summary>
    ''' Hides the statement output and drops the ViewState entries that export, mail and paging
    ''' depend on, so a new statement must be generated before any of them work again.
    ''' </summary>
    Private Sub clear()
        MessageBox.Show(String.Empty)
        Me.uxStatementGrid.DataSource = Nothing
        Me.uxStatementGrid.DataBind()
        Me.uxExport.Visible = False
        uxPrint.Visible = False
        Me.uxStatementDiv.Visible = False

        Me.ViewState("Ledger") = Nothing
        Me.ViewState("dtAccDetails") = Nothing
        Me.ViewState("AccountStatus") = Nothing
    End Sub

    ''' <summary>
    ''' Resets the month and year lists to value "0" and the export format to its first entry. Each
    ''' statement-mode radio button calls this before changing which inputs are shown.
    ''' </summary>
    Private Sub clearall()
        MessageBox.Show("")
        Me.ddlMonth.SelectedValue = "0"
        Me.ddlyear.SelectedValue = "0"
        uxStatementExportFormat.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Every rebind of the statement grid, including paging, gives the print control the same data
    ''' source, so printing reflects the current data.
    ''' </summary>
    Protected Sub uxStatementGrid_DataBound(sender As System.Object, e As System.EventArgs) Handles uxStatementGrid.DataBound
        Me.uxPrint.DataSource = Me.uxStatementGrid.DataSource
        uxPrint.DataBind()
    End Sub
    Protected Sub uxStatementGrid_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles uxStatementGrid.PageIndexChanging
        Me.uxStatementGrid.PageIndex = e.NewPageIndex
        ' The grid is rebound from the ledger DataSet kept in ViewState, since the page does not
        ' call the service again when paging. A DataSet bound with no DataMember shows its first
        ' table, the same table uxStatement_Click bound.
        Me.uxStatementGrid.DataSource = Me.ViewState("Ledger")
        Me.uxStatementGrid.DataBind()
    End Sub

    Protected Sub uxStatementExportFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uxStatementExportFormat.SelectedIndexChanged
        ' Changing the export format clears the current statement, so the export button label is
        ' set again on the next statement click.
        clear()
        uxExport.Visible = False
    End Sub


    Protected Sub uxselectrdo_CheckedChanged(sender As Object, e As EventArgs)
        ' Selecting a different account clears the statement, so export and mail cannot act on
        ' another account's ledger.
        clear()
    End Sub

    Protected Sub uxAccoutDetailsGrid_PageIndexChanging(sender As Object, e As GridViewPageEventArgs) Handles uxAccoutDetailsGrid.PageIndexChanging
        Me.uxAccoutDetailsGrid.PageIndex = e.NewPageIndex
        ' Rebinding resets the checked radio button to the first row of the current page.
        BindAccountGrid()
    End Sub
End Class
