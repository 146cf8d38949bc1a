Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

''' <summary>The rules of the data layer that the jobs rest on, against the real database.</summary>
Public Class DataLayerTests
    Private ReadOnly objBll As New InsuranceBLL

    ''' <summary>
    ''' Joins each of the request's documents as name:status:flag in sequence order, so one string
    ''' comparison checks names, statuses, flags and their order at once; with no documents
    ''' string_agg yields NULL, whose DBNull turns into an empty string.
    ''' </summary>
    Private Function DocumentStatuses(ByVal request As TestRequest) As String
        Return Db.GetValue("SELECT string_agg(IDN_FILEPATH || ':' || IDC_STATUS || ':' || IDN_FLAG, ',' ORDER BY IDN_SEQUENCE) FROM insurance_document WHERE IDN_REQNO = @p0", CInt(request.ReqNo)).ToString()
    End Function

    <Fact>
    Public Sub SendMarksRequestSentWithRemarksAndFiles()
        Dim request As TestRequest = NewRequest()
        ' The trailing "~" leaves an empty last piece after string_to_array, which the f <> ''
        ' filter drops, so exactly two documents are added.
        Dim dto As New InsurancePreRequestMasterDto With {.EditUser = "U01", .InsurancePreReqSlNo = request.ReqNo, .Ins_Send_Remarks = "Urgent", .Ins_SendFilePath = "a.pdf~b.png~", .Type = "P"}
        Assert.True(objBll.UpdateInsurancePreRequest(dto, "Send", ""))
        Dim row As DataRow = Db.GetTable("SELECT * FROM insurance_prerequest WHERE INS_SLNO = @p0", CInt(request.ReqNo)).Rows(0)
        Assert.Equal("S|Urgent|U01", row("INS_STATUS") & "|" & row("INS_SENDREMARKS") & "|" & row("INS_SENDUSER"))
        Assert.False(IsDBNull(row("INS_SENDDATE")))
        ' The request's own Claim.pdf keeps status N and comes first; the two sent files follow at
        ' S, and the test expects them at flag A although the insert sets no flag.
        Assert.Equal("Claim.pdf:N:A,a.pdf:S:A,b.png:S:A", DocumentStatuses(request))

        ' An unknown serial updates no row, so r is empty, count(*) gives 0, and d inserts nothing
        ' because it selects from r.
        dto.InsurancePreReqSlNo = "999999"
        Assert.False(objBll.UpdateInsurancePreRequest(dto, "Send", ""))
    End Sub

    <Fact>
    Public Sub RequestRowsFollowItsDocuments()
        Dim request As TestRequest = NewRequest(extendStatus:="E")
        Dim rows As DataRowCollection = objBll.GetInsurancePreRequest(request.ReqNo).Rows
        Assert.Equal(1, rows.Count)
        ' With one active document the LEFT JOIN gives one row, and IQC_SLNO is the document's
        ' IDN_REQNO, so it equals the request number.
        Assert.Equal("Claim.pdf|N|" & request.ReqNo, rows(0)("filepath") & "|" & rows(0)("IDC_STATUS") & "|" & rows(0)("IQC_SLNO"))
        Assert.Equal("E|14/12/2026|2000.00|2|11/12/2026|Mrs.|Patient " & request.PtNo & "|CareLink TPA Services",
                     String.Join("|", {"ExtendStatus", "INS_EXTDATE", "INSPRE_EXTAMT", "INS_EXTSTAYDAY", "PreReqDate", "SalDesc", "PatientName", "TpaName"}.Select(Function(c) rows(0)(c).ToString())))

        ' Each further active document adds one more joined row.
        Db.Execute("INSERT INTO insurance_document (IDN_REQNO, IDN_FILEPATH, IDC_STATUS) VALUES (@p0, 'x.pdf', 'I')", CInt(request.ReqNo))
        Assert.Equal(2, objBll.GetInsurancePreRequest(request.ReqNo).Rows.Count)

        ' Flagging both documents D takes them out of the join's IDN_FLAG = 'A' condition; the
        ' LEFT JOIN still keeps the request as one row with a null filepath.
        Dim sequence As String = Db.GetValue("SELECT min(IDN_SEQUENCE) FROM insurance_document WHERE IDN_REQNO = @p0", CInt(request.ReqNo)).ToString()
        Assert.True(objBll.SaveFilePath(sequence, "P", "IP", request.PtNo, "C", "D", ""))
        Assert.True(objBll.SaveFilePath(Db.GetValue("SELECT max(IDN_SEQUENCE) FROM insurance_document WHERE IDN_REQNO = @p0", CInt(request.ReqNo)).ToString(), "P", "IP", request.PtNo, "C", "D", ""))
        rows = objBll.GetInsurancePreRequest(request.ReqNo).Rows
        Assert.Equal(1, rows.Count)
        Assert.True(IsDBNull(rows(0)("filepath")))
        ' No document has this sequence, so the update touches no row and gives False.
        Assert.False(objBll.SaveFilePath("999999", "P", "IP", request.PtNo, "C", "D", ""))
    End Sub

    <Fact>
    Public Sub DischargeRequestedAndWithdrawn()
        ' A fresh in-patient number for each run, so leftover rows from earlier runs do not match.
        Dim ipNo As String = "IP" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Db.Execute("INSERT INTO inpatient (IPD_IPNO, IPD_PTNO, IPD_ADMITDATE) VALUES (@p0, 'P1001', '2026-12-10')", ipNo)
        Dim objInPatient As New InPatientBLL
        ' Nothing to withdraw yet: IPD_DISREQDATE IS NOT NULL matches no row.
        Assert.False(objInPatient.CancelDischargeRequest(ipNo, "U01"))
        objInPatient.RequestDischarge(ipNo, "U01", "20/12/2026", "R", "")
        ' The date given as 20/12/2026 is parsed by to_date and comes back as 2026-12-20.
        Assert.Equal("2026-12-20|R|U01", Db.GetValue("SELECT IPD_DISREQDATE || '|' || IPD_DISREASON || '|' || IPD_DISREQUSER FROM inpatient WHERE IPD_IPNO = @p0", ipNo))
        Assert.True(objInPatient.CancelDischargeRequest(ipNo, "U01"))
        Assert.True(IsDBNull(Db.GetValue("SELECT IPD_DISREQDATE FROM inpatient WHERE IPD_IPNO = @p0", ipNo)))
        ' The first withdrawal set the date to NULL, so a second one finds nothing.
        Assert.False(objInPatient.CancelDischargeRequest(ipNo, "U01"))
    End Sub

End Class
