''' <summary>Opening a request, the sign-in check before it, and the page's view.</summary>
Public Class PageTests

    <Fact>
    Public Sub OpensRequestWithItsDetails()
        ' NewRequest inserts a fresh patient and request with amount 1234.5 and bed B-7, so the
        ' assertions below can only match this run's own rows.
        Dim request As TestRequest = NewRequest()
        Dim html As String = New Browser().Open(request, "N")
        Assert.Contains(">" & request.Name & "</div>", html)
        Assert.Contains(">Sunrise Health Insurance</div>", html)
        Assert.Contains(">CareLink TPA Services</div>", html)
        ' The stored 1234.5 must show with a thousands separator and two decimals here, while the
        ' extended view's lblAmount below expects 1234.50 without one.
        Assert.Contains(">1,234.50</div>", html)
        Assert.Contains(">Individual</div>", html)
        Assert.Contains(">B-7</div>", html)
        ' At extend status N the extension block must be absent; the next test covers status E.
        Assert.DoesNotContain("id=""divExtnd""", html)
        Assert.Contains(">pdf, jpg, png</span>", html)
    End Sub

    <Fact>
    Public Sub ExtendedRequestShowsExtensionAndOriginalRequest()
        Dim html As String = New Browser().Open(NewRequest(extendStatus:="E"), "N")
        Assert.Contains("id=""divExtnd""", html)
        Assert.Contains(">14/12/2026</div>", html)
        ' The [^>]* part lets the span carry other attributes between its id and the closing
        ' bracket.
        Assert.Matches("id=""lblDate""[^>]*>11/12/2026</span>", html)
        Assert.Matches("id=""lblAmount""[^>]*>1234.50</span>", html)
    End Sub

    <Fact>
    Public Sub VisitorWithoutSignInIsSentToSignIn()
        ' An empty user code skips the sign-in post in Browser's constructor, so the cookie
        ' container holds no session.
        Dim response As HttpResponseMessage = New Browser("").GetResponse("/Insurance/SendRequestToCompany.aspx?ReqNo=1&Pt_No=P1001&Status=N")
        ' After HttpClient follows redirects, RequestMessage is the final request, so its path
        ' shows where the visitor ended up.
        Assert.Equal("/Login.aspx", response.RequestMessage.RequestUri.AbsolutePath)
        Assert.DoesNotContain("Mathew", response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub ErrorOfUnknownRequestIsLogged()
        ' A random patient number makes the logged URL unique, so the pattern below cannot match
        ' log lines left by earlier runs.
        Dim ptNo As String = Guid.NewGuid().ToString("N")
        Dim html As String = New Browser().Open(New TestRequest With {.ReqNo = "999999", .PtNo = ptNo}, "N")
        Assert.Contains("id=""divLbl_PatientName""", html)
        Dim log As String = IO.File.ReadAllText(IO.Path.Combine(RepoRoot, "src", "App_Data", "Error.log"))
        ' The ? is escaped because it is a regex quantifier, and the unescaped dots still match
        ' any character.
        Assert.Matches("Method : LoadPageContent , Exception: .* Exception Path : /Insurance/SendRequestToCompany.aspx\?ReqNo=999999&Pt_No=" & ptNo, log)
    End Sub

    <Fact>
    Public Sub RenderedPageHoldsItsScriptAndElements()
        Dim request As TestRequest = NewRequest()
        Dim browser As New Browser()
        Dim html As String = browser.Open(request, "N")
        ' The script must embed the request number, patient number, DoCode D01 from the query and
        ' status N, with IpNo left empty.
        For Each part As String In {"function setStatus()", "function ShowError(kind, text)", "function ShowSuccess()", "function LoadQuery()",
                                    "var reqNo = '" & request.ReqNo & "';", "'&Pt_No=' + '" & request.PtNo & "' + '&IpNo=' + '' + '&DoCode=' + 'D01'",
                                    "var gridSelector = '#gridclaimfile_list';", "var currentStatus = 'N';", "id=""divMessage""", "id=""divDetails""",
                                    "SendRequestToCompany.aspx/btnRemovAFileSatus", "$(document).ready(function() {   setStatus();});"}
            Assert.Contains(part, html)
        Next
        Assert.True(browser.GetResponse("/node_modules/jquery/dist/jquery.min.js").IsSuccessStatusCode)
        Assert.True(browser.GetResponse("/img/delete.png").IsSuccessStatusCode)
    End Sub

    ''' <summary>Each slice of the string resource ends where the generated page class writes after it.</summary>
    <Fact>
    Public Sub ResourceSlicesMeetTheGeneratedClass()
        Dim text As String = IO.File.ReadAllText(IO.Path.Combine(RepoRoot, "src", "ASP", "SendRequestToCompany.aspx.txt"))
        ' The offsets below count characters, and with ASCII-only text each character is one byte;
        ' any edit to the file shifts every slice.
        Assert.Equal(27511, text.Length)
        Assert.True(text.All(Function(c) AscW(c) < 128))
        ' Consecutive slices meet end to start: 0+256=256, 256+752=1008, and so on to
        ' 17781+9730=27511, the full length, so together they cover the text with no gap.
        Dim slice = Function(offset As Integer, length As Integer) text.Substring(offset, length)
        Assert.Matches("<table[^>]*>\s*<tr>.*\s*<tr>\s*<td>Date :\s*$", slice(0, 256))
        Assert.Matches("(?s)^\s*<div[^>]*>\s*<span[^>]*>\s*<span>\s*<div id=""divQueries""[^>]*>.*</div>\s*$", slice(256, 752))
        Assert.Matches("(?s)^\s*</div>.*Claim Form</span>\s*$", slice(1008, 417))
        Assert.Matches("(?s)^\s*</div>.*Attached Files\s*</div>\s*$", slice(1425, 291))
        Assert.Matches("(?s)^\s*<div id=""SummaryDiv""[^>]*>.*<div id=""divMessage"".*<div class=""bedshift_popup_lft"">\s*<div[^>]*>\s*Patient No\s*</div>\s*$", slice(1716, 529))
        ' A slice ending in an open quote is where the page writes a value, and the next slice
        ' starts with '; to close it.
        Assert.Matches("(?s)^<!DOCTYPE html>.*<script[^>]*>.*var reqNo = '$", slice(2245, 2637))
        Assert.Matches("(?s)^';.*'&Pt_No=' \+ '$", slice(4882, 1735))
        Assert.Matches("(?s)^';.*var gridSelector = '#$", slice(6617, 8322))
        Assert.Matches("(?s)^';.*var currentStatus = '$", slice(14939, 2842))
        Assert.Matches("(?s)^';.*</script>\s*</head>\s*<body>\s*$", slice(17781, 9730))
    End Sub

End Class
