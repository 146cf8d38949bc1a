''' <summary>
''' Helpers for the tests: the site that start.sh runs (with its database, mailbox and FTP folder),
''' a signed-in visitor that posts the page's form as a browser does, and test requests.
''' </summary>
Public Module Site
    Public Const BaseUrl As String = "http://127.0.0.1:8080"
    Public ReadOnly RepoRoot As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Public ReadOnly Db As New ClassDbFunctions

    ''' <summary>A new patient with a new request for it (claim form at status N); insurer I01 and TPA T01 unless given.</summary>
    Public Function NewRequest(Optional ByVal tpa As String = "T01", Optional ByVal insurer As String = "I01", Optional ByVal extendStatus As String = "N") As TestRequest
        Dim request As New TestRequest With {.PtNo = "T" & Guid.NewGuid().ToString("N").Substring(0, 10)}
        request.Name = "Mrs. Patient " & request.PtNo
        Db.Execute("INSERT INTO patient VALUES (@p0, 'Mrs.', @p1)", request.PtNo, "Patient " & request.PtNo)
        request.ReqNo = Db.GetValue("INSERT INTO insurance_prerequest (INS_PTNO, INS_TYPE, INS_INSCODE, INS_TPACODE, INS_POLICYNAME, INS_POLICYTYPE, " &
            "INS_POLICYNO, INS_DOCODE, INS_REASON, INS_EXTENDSTATUS, INS_REQDATE, INS_REQAMT, INS_NOOFDAYS, INS_BEDNO, INS_EXTDATE, INSPRE_EXTAMT, " &
            "INS_EXTSTAYDAY, INS_CLAIMFILE) VALUES (@p0, 'IP', @p1, @p2, 'Test Policy', 'I', 'POL-1', 'D01', 'Test reason', @p3, '2026-12-11', " &
            "1234.5, 3, 'B-7', '2026-12-14', 2000, 2, 'Claim.pdf') RETURNING INS_SLNO", request.PtNo, insurer, tpa, extendStatus).ToString()
        Db.Execute("INSERT INTO insurance_document (IDN_REQNO, IDN_FILEPATH, IDC_STATUS) VALUES (@p0, 'Claim.pdf', 'N')", CInt(request.ReqNo))
        Return request
    End Function

    ''' <summary>The messages in the mailbox whose subject names the patient.</summary>
    Public Function MailsFor(ByVal name As String) As List(Of String)
        Dim folder As String = IO.Path.Combine(RepoRoot, "run", "mail", "new")
        Return IO.Directory.GetFiles(folder).Select(Function(f) IO.File.ReadAllText(f)).Where(Function(m) m.Contains("- " & name)).ToList()
    End Function
End Module

Public Class TestRequest
    Public ReqNo As String
    Public PtNo As String
    Public Name As String
End Class

''' <summary>A visitor signed in through the sign-in stand-in, posting the page's form as a browser does.</summary>
Public Class Browser
    Private ReadOnly client As HttpClient
    Private pageUrl As String
    Public Html As String

    Public Sub New(Optional ByVal userCode As String = "U01")
        client = New HttpClient(New HttpClientHandler With {.CookieContainer = New Net.CookieContainer()}) With {.BaseAddress = New Uri(BaseUrl)}
        If userCode <> "" Then
            client.PostAsync("/Login.aspx", New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"UserCode", userCode}})).Result.Dispose()
        End If
    End Sub

    Public Function Open(ByVal request As TestRequest, ByVal status As String) As String
        pageUrl = "/Insurance/SendRequestToCompany.aspx?ReqNo=" & request.ReqNo & "&Pt_No=" & request.PtNo & "&Status=" & status & "&DoCode=D01"
        Html = client.GetStringAsync(pageUrl).Result
        Return Html
    End Function

    ''' <summary>Posts the form back with its current fields, those given changed, and a file in the upload box if given.</summary>
    Public Function Post(ByVal changes As Dictionary(Of String, String), Optional ByVal fileName As String = Nothing, Optional ByVal fileText As String = "") As String
        Dim fields As Dictionary(Of String, String) = FormFields()
        For Each change As KeyValuePair(Of String, String) In changes
            fields(change.Key) = change.Value
        Next
        Dim content As New MultipartFormDataContent()
        For Each field As KeyValuePair(Of String, String) In fields
            content.Add(New StringContent(field.Value), field.Key)
        Next
        If fileName IsNot Nothing Then content.Add(New ByteArrayContent(Text.Encoding.ASCII.GetBytes(fileText)), "txt_fileupload", fileName)
        Html = client.PostAsync(pageUrl, content).Result.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>What a browser would post: inputs (but buttons and files), text areas and the options selected.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim attributes As New Dictionary(Of String, String)
            For Each attribute As Match In Regex.Matches(input.Value, "([\w-]+)=""([^""]*)""")
                If Not attributes.ContainsKey(attribute.Groups(1).Value) Then attributes(attribute.Groups(1).Value) = Net.WebUtility.HtmlDecode(attribute.Groups(2).Value)
            Next
            If attributes.ContainsKey("name") AndAlso Not {"submit", "button", "file"}.Contains(attributes("type")) Then
                fields(attributes("name")) = If(attributes.ContainsKey("value"), attributes("value"), "")
            End If
        Next
        For Each area As Match In Regex.Matches(Html, "<textarea\b[^>]*name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            fields(area.Groups(1).Value) = Net.WebUtility.HtmlDecode(area.Groups(2).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
        Next
        For Each list As Match In Regex.Matches(Html, "<select\b[^>]*name=""([^""]+)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim selected As Match = Regex.Match(list.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(list.Groups(2).Value, "<option\b[^>]*value=""([^""]*)""")
            fields(list.Groups(1).Value) = selected.Groups(1).Value
        Next
        Return fields
    End Function

    ''' <summary>The file names in the attachment grid.</summary>
    Public Function GridFiles() As List(Of String)
        Return Regex.Matches(Html, "id=""[^""]*txt_cl_filename[^""]*""[^>]*value=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    Public Function PostJson(ByVal path As String, ByVal json As String) As String
        Return client.PostAsync(path, New StringContent(json, Text.Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result
    End Function

    Public Function GetResponse(ByVal path As String) As HttpResponseMessage
        Return client.GetAsync(path).Result
    End Function
End Class
