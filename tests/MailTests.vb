Imports System.IO
Imports System.Net.Mail
Imports Xunit

Public Class MailTests

    ''' <summary>
    ''' Each delivered mail appears as a new file in this folder. If MAIL_DIR is unset, Path.Combine
    ''' throws as the class initialises.
    ''' </summary>
    Private Shared ReadOnly Mailbox As String = Path.Combine(Environment.GetEnvironmentVariable("MAIL_DIR"), "new")

    <Fact>
    Public Sub SendToMailMailsTheStatementToTheClientAndDeletesTheTempFile()
        ' A snapshot is taken first so that the mail sent by this test can be told apart from
        ' files already in the folder.
        Dim before As String() = Directory.GetFiles(Mailbox)
        Dim browser As Browser = Browser.SignIn(1)
        browser.Statement()

        browser.Post(button:="uxSendToMail")

        Assert.Equal("Statement is send to your email address.", browser.Message())
        Dim back As Uri = browser.RedirectedTo.Last()
        ' Sending goes through a redirect back to the statement page, with the name of the PDF
        ' written to the temp folder in ?filename=.
        Assert.StartsWith("/AccountStatement_Urban.aspx?filename=", back.PathAndQuery)
        ' The temporary PDF named in the query must be deleted once it has been mailed.
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), back.Query.Substring("?filename=".Length))))
        ' Exactly one new file must have appeared in the mailbox.
        Dim mail As String = File.ReadAllText(Assert.Single(Directory.GetFiles(Mailbox).Except(before)))
        Assert.Contains("From: helpdesk@pelravia.example", mail)
        Assert.Contains("To: anita.rao@example.com", mail)
        Assert.Contains("Subject: Account Statement", mail)
        ' The text is lower-cased so that the header matches however its case was written.
        Assert.Contains("content-disposition: attachment", mail.ToLowerInvariant())
    End Sub

    <Fact>
    Public Sub AClientWithoutAnAddressIsToldAndNothingIsSent()
        Dim before As String() = Directory.GetFiles(Mailbox)
        Dim browser As Browser = Browser.SignIn(2)
        browser.Statement()

        browser.Post(button:="uxSendToMail")

        Assert.Equal("Your Email address is not Configured.", browser.Message())
        ' Both arrays must be equal, meaning no mail file was added.
        Assert.Equal(before, Directory.GetFiles(Mailbox))
    End Sub

End Class
