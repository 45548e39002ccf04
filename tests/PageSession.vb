' One session of the page as served by stubs/serve: a GET, then postbacks of its hidden fields.
Public Class PageSession
    Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Private ReadOnly Url As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/QueuedPasswordResets.aspx"
    Public Html As String

    Public Sub Open()
        Html = Client.GetStringAsync(Url).Result
    End Sub

    Public Sub PostBack(target As String, Optional argument As String = "", Optional field As String = "", Optional value As String = "")
        Dim fields = Regex.Matches(Html, "<input type=""hidden"" name=""(__\w+)"" id=""\w+"" value=""([^""]*)""").ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value))
        fields("__EVENTTARGET") = target
        fields("__EVENTARGUMENT") = argument
        If field <> "" Then fields(field) = value
        Dim response = Client.PostAsync(Url, New FormUrlEncodedContent(fields)).Result
        Html = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, Html)
    End Sub

    ' The postback target of the row menu in the queued resets row with this title.
    Public Function MenuOf(title As String) As String
        Return Regex.Match(Html, ">" & title & "</td>.*?__doPostBack\(&#39;([^&]+)&#39;", RegexOptions.Singleline).Groups(1).Value
    End Function

    Public Function Count(text As String) As Integer
        Return Regex.Matches(Html, Regex.Escape(text)).Count
    End Function
End Class
