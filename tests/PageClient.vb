Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql

''' <summary>
''' A browser's part in the tests: it keeps the session cookie, reads a page's form fields and posts
''' them back as Web Forms does. The site is the one that test.sh serves (VITALS_URL).
''' </summary>
Public Class PageClient
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("VITALS_URL"), "http://127.0.0.1:8080/")
    Private ReadOnly _http As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Private _url As String
    Public Html As String
    Public Fields As New Dictionary(Of String, String)

    Public Function Open(ByVal query As String) As PageClient
        _url = BaseUrl & "NS/Vitals.aspx?" & query
        Return Load(_http.GetAsync(_url).Result)
    End Function

    ''' <summary>Posts the form back with __EVENTTARGET target and the given fields set.</summary>
    Public Function Post(ByVal target As String, ByVal ParamArray nameValues() As String) As PageClient
        Dim posted As New Dictionary(Of String, String)(Fields)
        posted("__EVENTTARGET") = target
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            posted(FieldName(nameValues(i))) = nameValues(i + 1)
        Next
        Return Load(_http.PostAsync(_url, New FormUrlEncodedContent(posted)).Result)
    End Function

    ''' <summary>The full name of the field whose name ends with $id (or is id).</summary>
    Public Function FieldName(ByVal id As String) As String
        Dim m As Match = Regex.Match(Html, "name=""([^""]*\$" & Regex.Escape(id) & "|" & Regex.Escape(id) & ")""")
        Return If(m.Success, m.Groups(1).Value, id)
    End Function

    ''' <summary>The attribute of the input whose name ends with $id.</summary>
    Public Function Attribute(ByVal id As String, ByVal name As String) As String
        Dim input As String = Regex.Match(Html, "<input(?:[^>""]|""[^""]*"")*name=""[^""]*\$" & Regex.Escape(id) & """(?:[^>""]|""[^""]*"")*>").Value
        Return WebUtility.HtmlDecode(Regex.Match(input, "\s" & name & "=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>The dates of the rows that a repeater lists, in the order shown.</summary>
    Public Function RowDates(ByVal repeater As String) As List(Of String)
        Return (From m As Match In Regex.Matches(Html, "name=""" & repeater & "\$ctl\d+\$hidDate""[^>]*value=""([^""]*)""") Select m.Groups(1).Value).ToList()
    End Function

    Private Function Load(ByVal response As HttpResponseMessage) As PageClient
        Html = response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
        Fields.Clear()
        For Each input As Match In Regex.Matches(Html, "<input(?:[^>""]|""[^""]*"")*>")
            Dim name As String = Regex.Match(input.Value, "\sname=""([^""]*)""").Groups(1).Value
            Dim type As String = Regex.Match(input.Value, "\stype=""([^""]*)""").Groups(1).Value
            If name = "" OrElse type = "image" OrElse type = "button" OrElse (type = "checkbox" AndAlso Not input.Value.Contains("checked")) Then Continue For
            Dim value As Match = Regex.Match(input.Value, "\svalue=""([^""]*)""")
            ' A browser posts a checked box that has no value as "on".
            Fields(name) = If(value.Success, WebUtility.HtmlDecode(value.Groups(1).Value), If(type = "checkbox", "on", ""))
        Next
        Return Me
    End Function

    ''' <summary>Runs SQL on the site's database (settings that a test changes and then restores).</summary>
    Public Shared Sub Sql(ByVal text As String)
        Using con As New NpgsqlConnection("Host=localhost;Database=vitals;Username=vitals;Password=vitals"), cmd As New NpgsqlCommand(text, con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
