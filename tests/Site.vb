Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql

''' <summary>A browser on the site that test.sh started, and the rows a test sets up through the schema.</summary>
Public Class Site
    ''' <summary>
    ''' Requests go here. Redirect Location headers may contain it, so tests strip it before
    ''' comparing.
    ''' </summary>
    Public Const BaseUrl As String = "http://localhost:8080"
    Private Const ConnectionString As String = "Host=localhost;Database=emr;Username=emr;Password=emr"
    ''' <summary>
    ''' Redirects are not followed, so tests can read the 302 Location. The cookie container keeps
    ''' the session cookie, so one Site acts as one browser.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()})
    Public Response As HttpResponseMessage
    Public Html As String
    Public Url As String

    Public Shared Function NewId(prefix As String) As String
        ' A prefix plus the first ten hex digits of a new GUID. This gives each test its own rows
        ' in the shared database without clearing it.
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    Public Shared Function Sql(text As String, ParamArray values As Object()) As Object
        Using conn As New NpgsqlConnection(ConnectionString), cmd As New NpgsqlCommand(text, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            conn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function SignIn(userCode As String) As Site
        Send(HttpMethod.Post, BaseUrl & "/Login.aspx", New Dictionary(Of String, String) From {{"UserCode", userCode}})
        Return Me
    End Function

    Public Function Open(ptNo As String, visitNo As String, doCode As String) As Site
        Url = $"{BaseUrl}/EMR/PastPersonalHistory.aspx?pt_no={ptNo}&VisitNo={visitNo}&DoCode={doCode}&Popup=N"
        Return Send(HttpMethod.Get, Url, Nothing)
    End Function

    ''' <summary>Save &amp; Continue as the browser posts it: the form's hidden fields, with the fields given.</summary>
    Public Function Save(ParamArray fields As String()) As Site
        Dim form As New Dictionary(Of String, String)
        ' Copies every hidden input as rendered, such as hidMode and the WebForms state fields, so
        ' the post looks like a browser's.
        For Each m As Match In Regex.Matches(Html, "<input[^>]*type=""hidden""[^>]*>")
            form(Attribute(m.Value, "name")) = WebUtility.HtmlDecode(Attribute(m.Value, "value"))
        Next
        For Each field In fields
            ' Splits at the first "=" only, so a value may contain "=". A given field overrides a
            ' hidden one with the same name.
            form(field.Split("="c)(0)) = field.Substring(field.IndexOf("="c) + 1)
        Next
        ' WebForms reads __EVENTTARGET to decide which control raised the post-back, here the save
        ' button.
        form("__EVENTTARGET") = "btSave"
        Return Send(HttpMethod.Post, Url, form)
    End Function

    Public Function Send(method As HttpMethod, address As String, form As Dictionary(Of String, String)) As Site
        Dim request As New HttpRequestMessage(method, address)
        If form IsNot Nothing Then request.Content = New FormUrlEncodedContent(form)
        Response = client.Send(request)
        ' Html and Response are replaced on every send, so later Value and Save calls see the
        ' latest page.
        Html = Response.Content.ReadAsStringAsync().Result
        Return Me
    End Function

    ''' <summary>The value of the input with this id, the text of the textarea, or the checked radio's value.</summary>
    Public Function Value(id As String) As String
        ' Tries a textarea with this id, then an input with this id, then the checked radio named
        ' this. It returns Nothing when none match, for example when no radio is checked.
        Dim area As Match = Regex.Match(Html, $"<textarea[^>]*id=""{id}""[^>]*>([^<]*)</textarea>")
        If area.Success Then Return WebUtility.HtmlDecode(area.Groups(1).Value)
        Dim input As Match = Regex.Match(Html, $"<input[^>]*id=""{id}""[^>]*>")
        If Not input.Success Then input = Regex.Match(Html, $"<input[^>]*name=""{id}""[^>]*checked=""checked""[^>]*>")
        Return If(input.Success, WebUtility.HtmlDecode(Attribute(input.Value, "value")), Nothing)
    End Function

    Private Shared Function Attribute(tag As String, name As String) As String
        ' The leading space keeps the name from matching the end of a longer attribute name. A
        ' missing attribute gives "".
        Return Regex.Match(tag, $" {name}=""([^""]*)""").Groups(1).Value
    End Function
End Class
