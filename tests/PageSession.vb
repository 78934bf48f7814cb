Imports System.Text.RegularExpressions

'A browser's session with the attachment page, through nginx and fastcgi-mono-server4 as started by start.sh
Friend Class PageSession
    Public Const Site As String = "http://localhost:8088"
    ''' <summary>
    ''' Found once per run by climbing from the test binary's folder to the first parent that holds
    ''' start.sh.
    ''' </summary>
    Public Shared ReadOnly Root As String = FindRoot()
    ''' <summary>
    ''' The shared cookie container carries the login cookie from the constructor into every later
    ''' request on this session.
    ''' </summary>
    Public ReadOnly Client As HttpClient
    Public Url As String
    ''' <summary>
    ''' Body of the latest answer, replaced by every Send; PostBack, Value, Scripts and Folders all
    ''' read from it.
    ''' </summary>
    Public Html As String

    ''' <summary>
    ''' Logs in by posting the UserCode field, unless userCode is empty, which leaves the session
    ''' anonymous; Send fails the test if the login answer is not a success status.
    ''' </summary>
    Public Sub New(Optional ByVal userCode As String = "DOC01")
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = New Net.CookieContainer()})
        If userCode <> "" Then
            Send(New HttpRequestMessage(Net.Http.HttpMethod.Post, Site & "/Login.aspx?ReturnUrl=%2fEMR%2fPatientFileAttachment.aspx%3fPT_NO%3dPT0001") With {
                 .Content = New FormUrlEncodedContent({New KeyValuePair(Of String, String)("UserCode", userCode)})})
        End If
    End Sub

    ''' <summary>
    ''' Url must be set here before PostBack, which posts back to it.
    ''' </summary>
    Public Function Open(ByVal query As String) As String
        Url = Site & "/EMR/PatientFileAttachment.aspx?" & query
        Return Send(New HttpRequestMessage(Net.Http.HttpMethod.Get, Url))
    End Function

    'Posts the page's form back as the browser does, with the control values of the last answer and those given
    Public Function PostBack(ByVal target As String, Optional ByVal fields As Dictionary(Of String, String) = Nothing,
                             Optional ByVal fileName As String = Nothing, Optional ByVal fileBytes As Byte() = Nothing) As String
        Dim values As New Dictionary(Of String, String)
        ' Only self-closing tags match, and only hidden and text inputs are kept; a missing value
        ' attribute becomes "".
        For Each m As Match In Regex.Matches(Html, "<input ([^>]*)/>")
            Dim name = Attr(m.Groups(1).Value, "name"), type = Attr(m.Groups(1).Value, "type")
            If name IsNot Nothing AndAlso (type = "hidden" OrElse type = "text") Then values(name) = Net.WebUtility.HtmlDecode(If(Attr(m.Groups(1).Value, "value"), ""))
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea name=""(\w+)""[^>]*>([^<]*)</textarea>")
            values(m.Groups(1).Value) = Net.WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        ' Singleline lets the lazy match span the option lines; with no selected option, the first
        ' option's value is used, as a browser would.
        For Each m As Match In Regex.Matches(Html, "<select name=""(\w+)""[^>]*>.*?</select>", RegexOptions.Singleline)
            Dim selected = Regex.Match(m.Value, "<option selected=""selected"" value=""([^""]*)""")
            values(m.Groups(1).Value) = If(selected.Success, selected.Groups(1).Value, Regex.Match(m.Value, "<option[^>]* value=""([^""]*)""").Groups(1).Value)
        Next
        ' Set after the scraped values so they replace any copies taken from the page's hidden
        ' fields.
        values("__EVENTTARGET") = target
        values("__EVENTARGUMENT") = ""
        ' Caller fields come last, so they override anything scraped.
        If fields IsNot Nothing Then
            For Each field In fields
                values(field.Key) = field.Value
            Next
        End If
        Dim form As New MultipartFormDataContent()
        For Each pair In values
            form.Add(New StringContent(pair.Value), pair.Key)
        Next
        ' A FileUpload1 part is always sent, with no bytes when no file is given; the quotes are
        ' part of the header values.
        Dim upload As New ByteArrayContent(If(fileBytes, New Byte() {}))
        upload.Headers.ContentDisposition = New Net.Http.Headers.ContentDispositionHeaderValue("form-data") With {.Name = """FileUpload1""", .FileName = """" & fileName & """"}
        form.Add(upload)
        Return Send(New HttpRequestMessage(Net.Http.HttpMethod.Post, Url) With {.Content = form})
    End Function

    Public Function Send(ByVal request As HttpRequestMessage) As String
        ' Blocks on the async calls, and Html is stored before the assert so a failing status
        ' shows its body in the message.
        Dim response = Client.SendAsync(request).Result
        Html = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, CInt(response.StatusCode) & " " & Html)
        Return Html
    End Function

    Public Function Value(ByVal id As String) As String
        ' Takes the first value attribute after the id in the same tag and decodes it; with no
        ' match it returns "".
        Return Net.WebUtility.HtmlDecode(Regex.Match(Html, "id=""" & id & """[^>]* value=""([^""]*)""").Groups(1).Value)
    End Function

    'The scripts that the code-behind registered for this answer
    Public Function Scripts() As String
        ' Joins the contents of every CDATA block with line feeds, so one Contains check covers
        ' them all.
        Return String.Join(vbLf, Regex.Matches(Html, "//<!\[CDATA\[(.*?)//\]\]>", RegexOptions.Singleline).Cast(Of Match)().Select(Function(m) m.Groups(1).Value))
    End Function

    Public Function [Get](ByVal pathAndQuery As String) As String
        Return Send(New HttpRequestMessage(Net.Http.HttpMethod.Get, Site & pathAndQuery))
    End Function

    'The folder list as the page shows it: "Name(count)" a folder
    Public Function Folders() As String()
        ' All whitespace is dropped from each item, so "Lab  (3)" becomes "Lab(3)".
        Return Regex.Matches(Html, "<li id=""[^""]*""[^>]*><a>\s*([^<]*?)\s*<input").Cast(Of Match)().Select(Function(m) Regex.Replace(m.Groups(1).Value, "\s+", "")).ToArray()
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        ' Returns Nothing rather than "" when the attribute is absent, so callers can tell the two
        ' apart.
        Dim m = Regex.Match(tag, "\b" & name & "=""([^""]*)""")
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    Private Shared Function FindRoot() As String
        Dim folder = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(folder, "start.sh"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return folder
    End Function

    'Runs SQL on the page's database; values are @p0, @p1, ...
    Public Shared Function Query(ByVal sql As String, ParamArray values() As Object) As DataTable
        ' Pooling is off, so each call opens and closes its own connection.
        Using con As New Npgsql.NpgsqlConnection("Host=localhost;Port=55432;Database=cas;Username=cas;Pooling=false"), cmd As New Npgsql.NpgsqlCommand(sql, con)
            ' Parameters are named p0, p1, ... in order, matching @p0, @p1 in the SQL.
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Dim dt As New DataTable
            con.Open()
            ' Load reads every row before the Using block closes the reader and connection.
            dt.Load(cmd.ExecuteReader())
            Return dt
        End Using
    End Function

    Public Shared Function NewPatientNo() As String
        ' "T" plus the first 10 hex digits of a new GUID in upper case, 11 characters in all,
        ' fresh on each call.
        Return "T" & Guid.NewGuid().ToString("N").Substring(0, 10).ToUpper()
    End Function
End Class
