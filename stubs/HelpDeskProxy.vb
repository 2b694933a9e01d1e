' Stand-in for the help desk web service's client proxies (MelleLio.WsHelpDesk.Proxy): each call
' answers from the bank database (seed.sql) instead of the service.
Imports System.Globalization
Imports AdDataAccessComponent

Namespace MelleLio.WsHelpDesk.Proxy

    Public Class AppGlobalClient
    End Class

    Public Class ClientClient

        Private Const Bank As String = "BankHoConnectionString"

        ''' <summary>The years that the ledger covers: ID and Year_Name.</summary>
        Public Function getYear() As DataSet
            Return Fill(Bank, "SELECT DISTINCT CAST(strftime('%Y', TrDate) AS INTEGER) AS ID, strftime('%Y', TrDate) AS Year_Name FROM Movement ORDER BY ID")
        End Function

        ''' <summary>
        ''' The account's movements from one date to the other, both included, each with the
        ''' running balance after it.
        ''' </summary>
        Public Function GetLedger(orgElementId As Integer, accountId As Integer, fromDate As String, toDate As String) As DataSet
            Return Fill(Bank,
                "SELECT m.TrDate AS [Tr Date], m.TrNo AS [Tr No], m.ValueDate AS [Value Date], m.Mode AS ModeOfTransaction, " &
                "m.Narration, m.ChequeNo AS [Cheque No], m.Withdrawal, m.Deposit, " &
                "ROUND(a.OpeningBalance + (SELECT SUM(p.Deposit - p.Withdrawal) FROM Movement p WHERE p.AccountId = m.AccountId " &
                "AND (p.TrDate < m.TrDate OR (p.TrDate = m.TrDate AND p.TrNo <= m.TrNo))), 2) AS [Closing Balance] " &
                "FROM Movement m JOIN Account a ON a.AccountId = m.AccountId " &
                "WHERE a.OrgElementId = @p0 AND m.AccountId = @p1 AND m.TrDate BETWEEN @p2 AND @p3 ORDER BY m.TrDate, m.TrNo",
                orgElementId, accountId, IsoDate(fromDate), IsoDate(toDate))
        End Function

        ''' <summary>The account client's TelephoneNumber and the accountStatusCode.</summary>
        Public Function GetClientAddress(orgElementId As Integer, accountId As Integer) As DataSet
            Return Fill(Bank, "SELECT c.TelephoneNumber, a.accountStatusCode " &
                "FROM Account a JOIN Client c ON c.ClientId = a.ClientId WHERE a.OrgElementId = @p0 AND a.AccountId = @p1", orgElementId, accountId)
        End Function

        Private Shared Function IsoDate(text As String) As String
            Return Date.Parse(text, CultureInfo.CurrentCulture).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        End Function

    End Class

    Public Class AuthenticationClient

        Private Const Bank As String = "BankHoConnectionString"

        ''' <summary>The client's Email (NULL where the client has none).</summary>
        Public Function getEmailID(clientId As Integer) As DataSet
            Return Fill(Bank, "SELECT Email FROM Client WHERE ClientId = @p0", clientId)
        End Function

        ''' <summary>The help desk's mail settings: EmailId, SmtpClient, IsEnableSsl, Password, PortNumber.</summary>
        Public Function getEmailConfig() As DataSet
            Return Fill(Bank, "SELECT EmailId, SmtpClient, IsEnableSsl, Password, PortNumber FROM EmailConfig")
        End Function

    End Class

End Namespace
