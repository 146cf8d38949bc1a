''' <summary>The page's jobs as a user does them, through the running site, its mailbox and FTP folder.</summary>
Public Class JobTests
    ''' <summary>
    ''' xUnit builds a new JobTests for each test, so each test works through its own Browser.
    ''' </summary>
    Private ReadOnly browser As New Browser()

    ''' <summary>
    ''' Reads its arguments as name, value, name, value; a later repeat of a name overwrites the
    ''' earlier one, e.g. Fields("a", "1", "a", "2") gives a = 2, and an odd count reads past the
    ''' end and throws.
    ''' </summary>
    Private Shared Function Fields(ByVal ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            result(pairs(i)) = pairs(i + 1)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The btSave pair is appended last, so it always wins over a caller's pair of that name and
    ''' the post acts as a click on Send.
    ''' </summary>
    Private Function Save(ByVal ParamArray pairs() As String) As String
        Return browser.Post(Fields(pairs.Concat({"btSave", "Send [Alt + S]"}).ToArray()))
    End Function

    Private Function Upload(ByVal fileName As String, ByVal text As String) As String
        Return browser.Post(Fields("btn_upload", "Upload"), fileName, text)
    End Function

    Private Shared Function Status(ByVal request As TestRequest) As String
        Return Db.GetValue("SELECT INS_STATUS FROM insurance_prerequest WHERE INS_SLNO = @p0", CInt(request.ReqNo)).ToString()
    End Function

    <Fact>
    Public Sub SendMailsSummaryLogoAndUploadedFileToTpa()
        Dim request As TestRequest = NewRequest()
        browser.Open(request, "N")
        ' The upload only stages the file; it is saved as a document of the request by the send
        ' that follows.
        Upload("Discharge Summary.pdf", "%PDF-1.1 summary")
        Assert.Contains("ShowSuccess();", Save("op_Status", "S", "txtRemarks", "Kindly approve"))
        Assert.Equal("S", Status(request))
        ' The stored name drops the spaces: "Discharge Summary.pdf" becomes DischargeSummary.pdf.
        Assert.Equal("DischargeSummary.pdf", Db.GetValue("SELECT IDN_FILEPATH FROM insurance_document WHERE IDN_REQNO = @p0 AND IDC_STATUS = 'S'", CInt(request.ReqNo)))
        Dim mail As String = Assert.Single(MailsFor(request.Name))
        Assert.Contains("To: preauth@carelink.example", mail)
        Assert.Contains("CareLink TPA Services<br/>88 MG Road<br/>Bengaluru<br/>080 2200 3300", mail)
        Assert.Contains(">" & request.Name & "</td>", mail)
        ' With two decimal places FormatDecimal gives the pattern #,##0.00, under which an amount
        ' of 1234.5 reads 1,234.50.
        Assert.Contains(">1,234.50</td>", mail)
        Assert.Contains("City General Hospital", mail)
        Assert.Contains("Content-ID: <HospitalLogo.png>", mail, StringComparison.OrdinalIgnoreCase)
        ' The attachment name is the spaceless file name after a run of digits.
        Assert.Matches("filename=\d+DischargeSummary\.pdf", mail)

        ' A second hospital mails the request as well, in a mail of its own.
        Db.Execute("INSERT INTO hospital (HOC_CODE, HOC_NAME, HOC_MAILSERVERIP, HOC_SMTPPORT, HOC_FLASHMAIL) VALUES ('H02', 'Second Hospital', '127.0.0.1', 2525, 'insurance@second.example')")
        ' Finally removes H02 even when the save fails, so later tests see one hospital again.
        Try
            request = NewRequest()
            browser.Open(request, "N")
            Assert.Contains("ShowSuccess();", Save("op_Status", "S"))
        Finally
            Db.Execute("DELETE FROM hospital WHERE HOC_CODE = 'H02'")
        End Try
        ' MailsFor takes the second request's name, so only that send's mails count: one per
        ' hospital row.
        Dim mails As List(Of String) = MailsFor(request.Name)
        Assert.Equal(2, mails.Count)
        ' The line break right after the address shows each mail's To line holds the TPA alone,
        ' and every mail carries the logo once, not once per earlier hospital.
        Assert.All(mails, Sub(m) Assert.Contains("To: preauth@carelink.example" & vbLf, m))
        Assert.All(mails, Sub(m) Assert.Single(Regex.Matches(m, "Content-ID: <HospitalLogo.png>", RegexOptions.IgnoreCase)))
    End Sub

    <Fact>
    Public Sub SendGoesToInsurerWithoutTpaAndNotWhereMailIsNotWanted()
        ' With no TPA the request's insurer receives the mail.
        Dim request As TestRequest = NewRequest(tpa:=Nothing)
        browser.Open(request, "N")
        Assert.Contains("ShowSuccess();", Save("op_Status", "S"))
        Dim mail As String = Assert.Single(MailsFor(request.Name))
        Assert.Contains("To: claims@sunrise.example", mail)
        Assert.Contains("Sunrise Health Insurance<br/>5 Marine Drive<br/>Mumbai", mail)

        Dim insurer As String = "N" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' An insurer with INM_EMAILREQ N: the send still sets status S but no mail goes out.
        Db.Execute("INSERT INTO insurer (INM_CODE, INM_TYPE, INM_NAME, INM_EMAILID, INM_EMAILREQ) VALUES (@p0, 'I', @p0, 'nomail@insurer.example', 'N')", insurer)
        request = NewRequest(tpa:=Nothing, insurer:=insurer)
        browser.Open(request, "N")
        Assert.Contains("ShowSuccess();", Save("op_Status", "S"))
        Assert.Equal("S", Status(request))
        Assert.Empty(MailsFor(request.Name))
    End Sub

    <Fact>
    Public Sub AskAndReplyInternalQuery()
        Dim request As TestRequest = NewRequest()
        ' Before any query exists the Queries button is rendered disabled.
        Assert.Matches("id=""btnQueries""[^>]*disabled=""disabled""", browser.Open(request, "N"))
        Assert.Contains("Please enter inernal query to ask.", Save("op_Status", "I", "txt_queryasked", ""))
        Upload("Room Quote.png", "png")
        Assert.Contains("ShowSuccess();", Save("op_Status", "I", "txt_queryasked", "Which room category?", "qryAskTo", "D"))
        Assert.Equal("I", Status(request))

        Assert.Contains("<option selected=""selected"" value=""I"">Int. Query Asked</option>", browser.Open(request, "I"))
        Assert.Contains("Please change the status.", Save("op_Status", "I"))
        Assert.Contains("Please enter reply for internal query asked.", Save("op_Status", "S"))
        Assert.Contains("Please enter internal query to reply.", Save("op_Status", "E", "txt_queryreplied", ""))
        Assert.Equal("I", Status(request))
        Assert.Contains("ShowSuccess();", Save("op_Status", "E", "txt_queryreplied", "Twin sharing"))
        Assert.Equal("E", Status(request))

        Dim html As String = browser.Open(request, "E")
        Dim asked As Integer = html.IndexOf("Anita Thomas&nbsp;Asked > ")
        Dim replied As Integer = html.IndexOf("Anita Thomas&nbsp;Replied")
        ' InRange from 0 to replied proves the asked entry was found and comes before the reply.
        Assert.InRange(asked, 0, replied)
        ' The link is built from the web address, the patient number and the folder, with the
        ' file's spaceless name.
        Assert.Contains(">Which room category?<a target='_blank' href='http://127.0.0.1:8080/files/PatientDocs/" & request.PtNo & "/PreApprovalRequest//RoomQuote.png'>", html)
        ' Asked-to D shows as the title Doctor.
        Assert.Contains("title='Doctor'", html)
        Assert.Contains(">Twin sharing</textarea>", html)
        Assert.DoesNotMatch("id=""btnQueries""[^>]*disabled", html)
        ' The uploaded file became the request's only non-N document, at the query's status I.
        Assert.Equal("RoomQuote.png:I", Db.GetValue("SELECT IDN_FILEPATH || ':' || IDC_STATUS FROM insurance_document WHERE IDN_REQNO = @p0 AND IDC_STATUS <> 'N'", CInt(request.ReqNo)))
    End Sub

    <Fact>
    Public Sub UploadStoresFileOnFtpServerForNewPatient()
        Dim request As TestRequest = NewRequest()
        browser.Open(request, "N")
        Assert.Contains("File uploaded successfully.", Upload("Lab Report.pdf", "%PDF-1.1 lab"))
        Assert.Equal({"Claim.pdf", "LabReport.pdf"}, browser.GridFiles())
        ' The page stores the upload under PatientDocs/patient/PreApprovalRequest on the FTP
        ' server, again without spaces in the name.
        Assert.Equal("%PDF-1.1 lab", IO.File.ReadAllText(IO.Path.Combine(RepoRoot, "run", "ftp", "PatientDocs", request.PtNo, "PreApprovalRequest", "LabReport.pdf")))

        ' A server without the patient documents folder yet.
        Dim docs As String = IO.Path.Combine(RepoRoot, "run", "ftp", "PatientDocs")
        ' With PatientDocs gone, the stub's MKD refuses any folder whose parent is missing, so
        ' this upload succeeds only if the page creates each level in turn.
        IO.Directory.Move(docs, docs & ".kept")
        Try
            Assert.Contains("File uploaded successfully.", Upload("X Ray.png", "png"))
            Assert.Equal("png", IO.File.ReadAllText(IO.Path.Combine(docs, request.PtNo, "PreApprovalRequest", "XRay.png")))
        Finally
            ' Drops what the upload created and puts the kept folder back, whether or not the
            ' asserts passed.
            If IO.Directory.Exists(docs) Then IO.Directory.Delete(docs, True)
            IO.Directory.Move(docs & ".kept", docs)
        End Try

        ' A .txt file is refused; the grid keeps its three files and nothing is written.
        Assert.Contains("Invalid file type.", Upload("notes.txt", "text"))
        Assert.Equal({"Claim.pdf", "LabReport.pdf", "XRay.png"}, browser.GridFiles())
        Assert.False(IO.File.Exists(IO.Path.Combine(RepoRoot, "run", "ftp", "PatientDocs", request.PtNo, "PreApprovalRequest", "notes.txt")))
    End Sub

    <Fact>
    Public Sub RemoveStoredAndUploadedFiles()
        Dim request As TestRequest = NewRequest()
        browser.Open(request, "N")
        Upload("Scan.png", "png")
        ' Only Claim.pdf is in the database yet, since uploads are saved on send, so this is its
        ' sequence.
        Dim sequence As String = Db.GetValue("SELECT IDN_SEQUENCE FROM insurance_document WHERE IDN_REQNO = @p0", CInt(request.ReqNo)).ToString()
        Dim remove = Function(slno As String, flag As String) browser.PostJson("/Insurance/SendRequestToCompany.aspx/btnRemovAFileSatus",
            "{""paramData"":{""ptno"":""" & request.PtNo & """,""pattype"":""IP"",""vscslno"":"""",""divId"":""C"",""slno"":""" & slno & """,""flag"":""" & flag & """}}")
        ' Flag D on an existing document answers with the divId C, a flag of 1 with rmvStatC, and
        ' an unknown sequence with False.
        Assert.Equal("{""d"":""C""}", remove(sequence, "D"))
        Assert.Equal("{""d"":""rmvStatC""}", remove("2", "1"))
        Assert.Equal("{""d"":""False""}", remove("999999", "D"))

        ' The script empties the removed row's hidIqcSlno_cl and rebuilds the grid.
        Dim firstRow As String = browser.FormFields().Keys.First(Function(k) k.EndsWith("hidIqcSlno_cl"))
        ' The first reload drops the first row, Claim.pdf, leaving the uploaded Scan.png.
        browser.Post(Fields("__EVENTTARGET", "btngrdreload_cl", firstRow, ""))
        Assert.Equal({"Scan.png"}, browser.GridFiles())

        ' The uploaded file taken off the grid is neither saved nor mailed with the send.
        browser.Post(Fields("__EVENTTARGET", "btngrdreload_cl", firstRow, ""))
        ' The same field name now belongs to Scan.png's row, so the second reload empties the
        ' grid.
        Assert.Empty(browser.GridFiles())
        Assert.Contains("ShowSuccess();", Save("op_Status", "S"))
        ' Neither file was saved at S: Scan.png was taken off before the send and Claim.pdf was
        ' flagged D.
        Assert.Equal("0", Db.GetValue("SELECT count(*) FROM insurance_document WHERE IDN_REQNO = @p0 AND IDC_STATUS = 'S'", CInt(request.ReqNo)).ToString())
        Assert.DoesNotContain("Scan.png", Assert.Single(MailsFor(request.Name)))
        browser.Open(request, "N")
        ' Claim.pdf no longer matches the join's flag A, so reopening shows no files.
        Assert.Empty(browser.GridFiles())
    End Sub

    <Fact>
    Public Sub ReloadShowsFilesOfChosenStatus()
        Dim request As TestRequest = NewRequest()
        Db.Execute("INSERT INTO insurance_document (IDN_REQNO, IDN_FILEPATH, IDC_STATUS) VALUES (@p0, 'Query.pdf', 'I')", CInt(request.ReqNo))
        browser.Open(request, "N")
        Assert.Equal({"Claim.pdf"}, browser.GridFiles())
        browser.Post(Fields("__EVENTTARGET", "btnreload_opstatus", "hdn_opstatus", "I", "op_Status", "I"))
        Assert.Equal({"Query.pdf"}, browser.GridFiles())
    End Sub

End Class
