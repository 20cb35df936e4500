' Drives the started site over HTTP as a browser does: it keeps the session cookie and posts back
' every field of the form, with __EVENTTARGET naming the control that posts.
Public Class Browser
    Public Const Site As String = "http://127.0.0.1:8085/"
    Public Const Prefix As String = "ctl00$CPH_HelpDesk$"
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Private page As String
    Public Html As String
    Public Fields As New Dictionary(Of String, String)

    Public Sub Open(ByVal path As String)
        page = path
        Load(client.GetAsync(Site & path).Result)
    End Sub

    ' What __doPostBack(target, argument) sends.
    Public Sub PostBack(ByVal target As String, Optional ByVal argument As String = "")
        Fields("__EVENTTARGET") = target
        Fields("__EVENTARGUMENT") = argument
        Load(client.PostAsync(Site & page, New FormUrlEncodedContent(Fields)).Result)
    End Sub

    ' A click on a submit button.
    Public Sub Click(ByVal button As String)
        Fields(button) = Regex.Match(Html, "name=""" & Regex.Escape(button) & """ value=""([^""]*)""").Groups(1).Value
        PostBack("")
    End Sub

    ' A click on an account's radio, leaving only that row's radio checked.
    Public Sub ChooseAccount(ByVal n As Integer)
        For Each name In Fields.Keys.Where(Function(k) k.EndsWith("$uxselectrdo")).ToList()
            Fields.Remove(name)
        Next
        Fields(Row(n, "uxselectrdo")) = "uxselectrdo"
        PostBack(Row(n, "uxselectrdo"))
    End Sub

    ' A click on one of the request types: uxSingleCheckNo, uxRangeCheckBook or uxfullCheckBook.
    Public Sub ChooseType(ByVal type As String)
        Fields(Prefix & "checkBook") = type
        PostBack(Prefix & type)
    End Sub

    ' The name of a control in the n-th row (from 1) of the account grid, or of another grid.
    Public Shared Function Row(ByVal n As Integer, ByVal control As String, Optional ByVal grid As String = "uxstoppaymentGrid") As String
        Return Prefix & grid & "$ctl" & (n + 1).ToString("00") & "$" & control
    End Function

    ' The text of the element with that id (without ctl00_CPH_HelpDesk_), Nothing where it is not shown.
    Public Function Text(ByVal id As String) As String
        Dim m = Regex.Match(Html, "id=""ctl00_CPH_HelpDesk_" & id & """[^>]*>([^<]*)<")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value).Trim(), Nothing)
    End Function

    ' The input tag of the named control, Nothing where it is not shown.
    Public Function Input(ByVal name As String) As String
        Dim m = Regex.Match(Html, "<(input|textarea)[^>]*name=""" & Regex.Escape(name) & """[^>]*>")
        Return If(m.Success, m.Value, Nothing)
    End Function

    ' The messages that the page shows in alerts.
    Public Function Alerts() As List(Of String)
        Return Regex.Matches(Html, "alert\((""(?:[^""\\]|\\.)*"")\);").Select(Function(m) System.Text.Json.JsonSerializer.Deserialize(Of String)(m.Groups(1).Value)).ToList()
    End Function

    Private Sub Load(ByVal response As HttpResponseMessage)
        Html = response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
        Fields = New Dictionary(Of String, String)
        For Each tag As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim attr = Function(a As String) WebUtility.HtmlDecode(Regex.Match(tag.Value, " " & a & "=""([^""]*)""").Groups(1).Value)
            Dim type = attr("type")
            If tag.Value.Contains(" disabled=") OrElse type = "submit" OrElse
               ((type = "radio" OrElse type = "checkbox") AndAlso Not tag.Value.Contains(" checked=")) Then Continue For
            Fields(attr("name")) = If(type = "checkbox" AndAlso attr("value") = "", "on", attr("value"))
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea [^>]*name=""([^""]*)""[^>]*>\r?\n?([^<]*)</textarea>")
            Fields(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value)
        Next
    End Sub
End Class
