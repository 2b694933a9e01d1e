' Stand-in for the help desk's sign-in, which is not part of this page: SignIn.ashx?clientId=N
' signs that client in, as sign-in does in the whole program, and opens the statement page.
Imports System.Web
Imports System.Web.SessionState
Imports Pelravia.SecurityHelper

Public Class SignInStandIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim clientId As Integer = CInt(context.Request.QueryString("clientId"))
        Dim accounts As DataSet = AdDataAccessComponent.Fill("BankHoConnectionString",
            "SELECT a.AccountId, a.OrgElementId, a.FullAccountNumber, a.AccountType, a.BranchName, " &
            "a.OpeningBalance + IFNULL((SELECT SUM(m.Deposit - m.Withdrawal) FROM Movement m WHERE m.AccountId = a.AccountId), 0) AS Balance, " &
            "a.BranchCode, c.CustomerName, a.HeadName, c.Address, c.ClientId AS CustomerID, c.FatherName, c.MotherName, " &
            "c.SpouseName, c.CityName, c.StateName, a.IFSCCode " &
            "FROM Account a JOIN Client c ON c.ClientId = a.ClientId WHERE a.ClientId = @p0 ORDER BY a.AccountId", clientId)
        accounts.Tables(0).TableName = "Account"
        SessionHelper.LoggedInClientId = clientId
        context.Session("HelpDesk_AccountList") = accounts
        context.Response.Redirect("AccountStatement_Urban.aspx")
    End Sub

End Class
