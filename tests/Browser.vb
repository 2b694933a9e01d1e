Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the running site as a browser does: keeps the cookies, follows redirects with the
''' referrer, and posts the page's form back with its hidden fields and current values.
''' </summary>
Public Class Browser

    Public Const Prefix As String = "ctl00$CPH_HelpDesk$"
    Public Shared ReadOnly Site As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8088")

    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()})
    Public Property Url As Uri
    Public Property Html As String
    Public Property Response As HttpResponseMessage
    ''' <summary>Every address that a redirect sent the browser to, in order.</summary>
    Public ReadOnly Property RedirectedTo As New List(Of Uri)

    ''' <summary>Signs the client in through the sign-in stand-in and opens the statement page.</summary>
    Public Shared Function SignIn(clientId As Integer) As Browser
        Dim browser As New Browser()
        browser.Send(New HttpRequestMessage(HttpMethod.Get, Site & "/SignIn.ashx?clientId=" & clientId))
        Return browser
    End Function

    Private Sub Send(request As HttpRequestMessage)
        Response = client.SendAsync(request).GetAwaiter().GetResult()
        Dim target As Uri = request.RequestUri
        While Response.StatusCode = HttpStatusCode.Found OrElse Response.StatusCode = HttpStatusCode.Moved
            Dim location As New Uri(target, Response.Headers.Location)
            RedirectedTo.Add(location)
            Dim follow As New HttpRequestMessage(HttpMethod.Get, location)
            ' A browser keeps the page that started the navigation as the referrer.
            If Url IsNot Nothing Then follow.Headers.Referrer = Url
            target = location
            Response = client.SendAsync(follow).GetAwaiter().GetResult()
        End While
        If Response.Content.Headers.ContentType?.MediaType = "text/html" Then
            Url = target
            Html = Response.Content.ReadAsStringAsync().GetAwaiter().GetResult()
        End If
    End Sub

    ''' <summary>The form's fields as the browser would post them, without any button.</summary>
    Public Function FormValues() As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim name As String = Attribute(tag.Value, "name")
            Dim type As String = If(Attribute(tag.Value, "type"), "text").ToLowerInvariant()
            If name Is Nothing OrElse type = "submit" OrElse type = "button" Then Continue For
            If type = "radio" AndAlso Not tag.Value.Contains("checked=""checked""") Then Continue For
            values(name) = If(Attribute(tag.Value, "value"), "")
        Next
        For Each list As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            If list.Groups(1).Value.Contains("disabled=") Then Continue For
            Dim options As MatchCollection = Regex.Matches(list.Groups(2).Value, "<option\b[^>]*>")
            Dim chosen As Match = options.Cast(Of Match)().FirstOrDefault(Function(o) o.Value.Contains("selected="))
            If chosen Is Nothing AndAlso options.Count > 0 Then chosen = options(0)
            If chosen IsNot Nothing Then values(Attribute(list.Value, "name")) = Attribute(chosen.Value, "value")
        Next
        Return values
    End Function

    ''' <summary>
    ''' Posts the form back. Each change sets a field by its id under the content area (a value
    ''' of Nothing leaves the field out); button names the clicked button, eventTarget the control
    ''' that raised the post back by script.
    ''' </summary>
    Public Sub Post(Optional button As String = Nothing, Optional eventTarget As String = "", Optional eventArgument As String = "",
                    Optional changes As Dictionary(Of String, String) = Nothing)
        Dim values As Dictionary(Of String, String) = FormValues()
        values("__EVENTTARGET") = eventTarget
        values("__EVENTARGUMENT") = eventArgument
        If button IsNot Nothing Then values(Prefix & button) = "x"
        If changes IsNot Nothing Then
            For Each change As KeyValuePair(Of String, String) In changes
                If change.Value Is Nothing Then values.Remove(Prefix & change.Key) Else values(Prefix & change.Key) = change.Value
            Next
        End If
        Dim request As New HttpRequestMessage(HttpMethod.Post, Url) With {.Content = New FormUrlEncodedContent(values)}
        request.Headers.Referrer = Url
        Send(request)
    End Sub

    ''' <summary>Clicks the radio of the account on the accounts grid's current page, and only it.</summary>
    Public Sub ChooseAccount(accountId As Integer)
        Dim changes As New Dictionary(Of String, String)
        Dim chosen As String = Nothing
        For Each row As Match In Regex.Matches(Html, "name=""ctl00\$CPH_HelpDesk\$(uxAccoutDetailsGrid\$ctl\d+\$)hidgridaccountId"" value=""(\d+)""")
            changes(row.Groups(1).Value & "uxselectrdo") = Nothing
            If row.Groups(2).Value = accountId.ToString() Then chosen = row.Groups(1).Value & "uxselectrdo"
        Next
        changes(chosen) = "uxselectrdo"
        Post(eventTarget:=Prefix & chosen, changes:=changes)
    End Sub

    ''' <summary>Gets the statement in the period and format set by the changes.</summary>
    Public Sub Statement(Optional changes As Dictionary(Of String, String) = Nothing)
        Post(button:="uxStatement", changes:=changes)
    End Sub

    ''' <summary>The message that uxMessageInfo shows, or Nothing where it is hidden.</summary>
    Public Function Message() As String
        Dim shown As Match = Regex.Match(Html, "<span id=""ctl00_CPH_HelpDesk_uxMessageInfo""[^>]*>(.*?)</span>")
        Return If(shown.Success, WebUtility.HtmlDecode(shown.Groups(1).Value), Nothing)
    End Function

    ''' <summary>The text of each cell of each data row of the table with that id.</summary>
    Public Function Rows(tableId As String) As List(Of String())
        Dim result As New List(Of String())
        Dim table As Match = Regex.Match(Html, "<table[^>]*id=""" & tableId & """.*?</table>\s*</div>", RegexOptions.Singleline)
        If Not table.Success Then Return result
        For Each row As Match In Regex.Matches(table.Value, "<tr>(.*?)</tr>", RegexOptions.Singleline)
            Dim cells As List(Of String) = Regex.Matches(row.Groups(1).Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).
                Cast(Of Match)().Select(Function(c) WebUtility.HtmlDecode(Regex.Replace(c.Groups(1).Value, "<[^>]*>", "")).Trim()).ToList()
            If cells.Count > 1 AndAlso Not row.Value.Contains("colspan") Then result.Add(cells.ToArray())
        Next
        Return result
    End Function

    Public Function StatementRows() As List(Of String())
        Return Rows("ctl00_CPH_HelpDesk_uxStatementGrid")
    End Function

    Public Shared Function Attribute(tag As String, name As String) As String
        Dim found As Match = Regex.Match(tag, "\b" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(found.Success, WebUtility.HtmlDecode(found.Groups(1).Value), Nothing)
    End Function

End Class
