Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports MySqlConnector
Imports Xunit

' Two tests change tables (the error path renames one, the purchase-rate case adds a row) that every other test reads.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Talks HTTP to the report page as ./test.sh serves it.
''' </summary>
Public Module Served
    Public ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("REPORT_URL"), "http://127.0.0.1:8080/")
    Public ReadOnly Database As String = If(Environment.GetEnvironmentVariable("REPORT_DB"), "Server=127.0.0.1;Port=3391;Database=hospital;User ID=report;Password=report")
    Public ReadOnly Mailbox As String = Environment.GetEnvironmentVariable("REPORT_MAILBOX")

    Public Function NewClient(Optional followRedirects As Boolean = True) As HttpClient
        Dim handler As New HttpClientHandler With {.AllowAutoRedirect = followRedirects, .CookieContainer = New CookieContainer()}
        Return New HttpClient(handler) With {.BaseAddress = New Uri(BaseUrl)}
    End Function

    Public Function ReportUrl(itCode As String, ouCode As String, includeZero As String, Optional user As String = "") As String
        Return $"StockInHandReportView.aspx?ItCode={itCode}&OuCode={ouCode}&Includezero={includeZero}&Uname={user}"
    End Function

    Public Function Fetch(url As String) As String
        Return NewClient().GetStringAsync(url).Result
    End Function

    ''' <summary>
    ''' A GET for the page, its hidden fields and the session cookie, then a POST of those fields
    ''' with the given ones, as the browser does when a button posts back.
    ''' </summary>
    Public Function PostBack(client As HttpClient, url As String, ParamArray posted() As String) As HttpResponseMessage
        Dim page = client.GetStringAsync(url).Result
        Dim fields As New List(Of KeyValuePair(Of String, String))
        For Each m As Match In Regex.Matches(page, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            fields.Add(New KeyValuePair(Of String, String)(m.Groups(1).Value, WebUtility.HtmlDecode(m.Groups(2).Value)))
        Next
        For i = 0 To posted.Length - 1 Step 2
            fields.Add(New KeyValuePair(Of String, String)(posted(i), posted(i + 1)))
        Next
        Return client.PostAsync(url, New FormUrlEncodedContent(fields)).Result
    End Function

    ''' <summary>Runs one statement on the database the page reads.</summary>
    Public Sub RunSql(statement As String)
        Using db As New MySqlConnection(Database)
            db.Open()
            Call New MySqlCommand(statement, db).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The text of the span a Label renders.</summary>
    Public Function LabelText(html As String, id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(html, "<span id=""" & id & """[^>]*>(.*?)</span>", RegexOptions.Singleline).Groups(1).Value)
    End Function

    ''' <summary>The report grid's shown rows, each as its cells' trimmed texts joined by "|".</summary>
    Public Function GridRows(html As String) As List(Of String)
        Dim rows As New List(Of String)
        Dim grid = Regex.Match(html, "<table[^>]*id=""grdList"".*?</table>", RegexOptions.Singleline).Value
        For Each tr As Match In Regex.Matches(grid, "<tr.*?</tr>", RegexOptions.Singleline)
            Dim cells = Regex.Matches(tr.Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).
                Select(Function(c) WebUtility.HtmlDecode(c.Groups(1).Value).Trim())
            rows.Add(String.Join("|", cells))
        Next
        Return rows
    End Function
End Module
