Namespace Cylaza.Mediware.CAS.Domain

    Public Class InsuranceBLL
        Private ReadOnly objDb As New ClassDbFunctions

        ''' <summary>The format for Format() of an amount, with the hospital's number of decimal places.</summary>
        Public Function FormatDecimal() As String
            Dim places As Integer = objDb.GetValue("SELECT HOC_DECIMALPLACES FROM hospital ORDER BY HOC_CODE LIMIT 1")
            Return "#,##0" & If(places > 0, "." & New String("0"c, places), "")
        End Function

        ''' <summary>One row: HOC_WEB_IMAGEPATH, the web address under which patient files are viewed.</summary>
        Public Function Getweblink() As DataTable
            Return objDb.GetTable("SELECT HOC_WEB_IMAGEPATH FROM hospital ORDER BY HOC_CODE LIMIT 1")
        End Function

        ''' <summary>The request, one row per attached document (filepath null when there is none).</summary>
        Public Function GetInsurancePreRequest(ByVal reqNo As String) As DataTable
            Return objDb.GetTable("SELECT r.INS_TYPE AS TYPE, p.PAT_SALDESC AS SalDesc, p.PAT_NAME AS PatientName, i.INM_NAME AS InsDesc, " &
                "t.INM_NAME AS TpaName, r.INS_POLICYNAME AS PolicyName, r.INS_POLICYTYPE AS PolicyType, r.INS_POLICYNO AS PolicyNo, " &
                "d.DOC_NAME AS DoctorName, r.INS_DOCODE, r.INS_REASON, r.INS_EXTENDSTATUS AS ExtendStatus, " &
                "to_char(r.INS_REQDATE, 'DD/MM/YYYY') AS PreReqDate, r.INS_REQAMT AS PreReqAmnt, r.INS_NOOFDAYS AS NoOfDays, " &
                "r.INS_BEDNO AS BedNo, to_char(r.INS_EXTDATE, 'DD/MM/YYYY') AS INS_EXTDATE, r.INSPRE_EXTAMT, r.INS_EXTSTAYDAY, " &
                "r.INS_CLAIMFILE AS sfilepath, n.IDN_FILEPATH AS filepath, n.IDC_STATUS, n.IDN_REQNO AS IQC_SLNO, n.IDN_SEQUENCE " &
                "FROM insurance_prerequest r JOIN patient p ON p.PAT_NO = r.INS_PTNO " &
                "LEFT JOIN insurer i ON i.INM_CODE = r.INS_INSCODE LEFT JOIN insurer t ON t.INM_CODE = r.INS_TPACODE " &
                "LEFT JOIN doctor d ON d.DOC_CODE = r.INS_DOCODE " &
                "LEFT JOIN insurance_document n ON n.IDN_REQNO = r.INS_SLNO AND n.IDN_FLAG = 'A' " &
                "WHERE r.INS_SLNO = @p0 ORDER BY n.IDN_SEQUENCE", CInt(reqNo))
        End Function

        ''' <summary>
        ''' With action "Send": the request becomes sent (status S) with the remarks, user and time, and
        ''' the files named in Ins_SendFilePath become its documents at S. False when no request was updated.
        ''' </summary>
        Public Function UpdateInsurancePreRequest(ByVal request As Core.InsurancePreRequestMasterDto, ByVal action As String, ByVal status As String) As Boolean
            Return objDb.GetValue("WITH r AS (UPDATE insurance_prerequest SET INS_STATUS = 'S', INS_SENDREMARKS = @p1, INS_SENDUSER = @p2, " &
                "INS_SENDDATE = now() WHERE INS_SLNO = @p0 AND @p4 = 'Send' RETURNING INS_SLNO), " &
                "d AS (INSERT INTO insurance_document (IDN_REQNO, IDN_FILEPATH, IDC_STATUS) " &
                "SELECT INS_SLNO, f, 'S' FROM r, unnest(string_to_array(@p3, '~')) f WHERE f <> '') " &
                "SELECT count(*) FROM r", CInt(request.InsurancePreReqSlNo), request.Ins_Send_Remarks, request.EditUser,
                If(request.Ins_SendFilePath, ""), action) > 0
        End Function

        ''' <summary>The request's query log in time order; queryType I or E keeps only internal or external entries.</summary>
        Public Function GetQueryData(ByVal reqNo As String, ByVal moduleCode As String, ByVal queryType As String) As DataTable
            Return objDb.GetTable("SELECT q.IQC_DATETIME::date AS QDATE, q.IQC_DATETIME AS QDATETIME, q.IQC_TYPE AS TYPE, q.IQC_QUERYTYPE, " &
                "q.IQC_QUERYASKTO, u.USC_NAME, q.IQC_QUERY AS QUERY, q.IQC_FILEPATH AS FILEPATH " &
                "FROM insurance_query_log q LEFT JOIN users u ON u.USC_CODE = q.IQC_USER " &
                "WHERE q.IQC_REQNO = @p0 AND q.IQC_MODULE = @p1 AND (@p2 = '' OR q.IQC_QUERYTYPE = @p2) " &
                "ORDER BY q.IQC_DATETIME, q.IQC_SLNO", CInt(reqNo), moduleCode, queryType)
        End Function

        ''' <summary>
        ''' Status I adds an internal query (ASK), E its reply (REP), by the signed-in user; the request takes
        ''' that status and the files (each followed by "~") become its documents at it. The external query
        ''' fields stay empty for internal entries. False when nothing was saved.
        ''' </summary>
        Public Function SaveQueryLog(ByVal reqNo As String, ByVal moduleCode As String, ByVal status As String, ByVal query As String,
                                     ByVal doCode As String, ByVal ptNo As String, ByVal askTo As String, ByVal extQueryNo As String,
                                     ByVal extQueryDate As String, ByVal extAmount As String, ByVal extRemarks As String, ByVal files As String) As Boolean
            Return objDb.GetValue("WITH q AS (INSERT INTO insurance_query_log (IQC_REQNO, IQC_MODULE, IQC_TYPE, IQC_QUERYTYPE, IQC_QUERYASKTO, " &
                "IQC_QUERY, IQC_USER, IQC_DOCODE, IQC_PTNO, IQC_FILEPATH) " &
                "SELECT INS_SLNO, @p1, CASE @p2 WHEN 'I' THEN 'ASK' WHEN 'E' THEN 'REP' END, 'I', @p6, @p3, @p8, @p4, @p5, " &
                "NULLIF(array_to_string(array_remove(string_to_array(@p7, '~'), ''), ','), '') " &
                "FROM insurance_prerequest WHERE INS_SLNO = @p0 RETURNING IQC_REQNO), " &
                "r AS (UPDATE insurance_prerequest SET INS_STATUS = @p2 WHERE INS_SLNO IN (SELECT IQC_REQNO FROM q) RETURNING INS_SLNO), " &
                "d AS (INSERT INTO insurance_document (IDN_REQNO, IDN_FILEPATH, IDC_STATUS) " &
                "SELECT INS_SLNO, f, @p2 FROM r, unnest(string_to_array(@p7, '~')) f WHERE f <> '') " &
                "SELECT count(*) FROM q", CInt(reqNo), moduleCode, status, query, doCode, ptNo, askTo, If(files, ""),
                HttpContext.Current.Session("UserCode")) > 0
        End Function

        ''' <summary>The insurers (TYPE I) and TPAs (TYPE T) of that name.</summary>
        Public Function GetInsurancebyname(ByVal name As String) As DataTable
            Return objDb.GetTable("SELECT INM_TYPE AS TYPE, INM_NAME AS NAME, INM_ADD1 AS ADD1, INM_ADD2 AS ADD2, INM_PHNO AS PHNO, " &
                "INM_EMAILID AS EMAILID, INM_EMAILREQ AS EMAILREQ FROM insurer WHERE INM_NAME = @p0", name)
        End Function

        ''' <summary>Records flag on the document whose sequence is slno; any flag but A takes it off its request.</summary>
        Public Function SaveFilePath(ByVal slno As String, ByVal moduleCode As String, ByVal patType As String, ByVal patId As String,
                                     ByVal kind As String, ByVal flag As String, ByVal remarks As String) As Boolean
            Return objDb.Execute("UPDATE insurance_document SET IDN_FLAG = @p1 WHERE IDN_SEQUENCE = @p0", CInt(slno), flag) > 0
        End Function
    End Class

    Public Class HospitalBLL
        Public Function Retrieve(ByVal objCriteria As Core.Criteria) As List(Of Core.HospitalDto)
            Dim hospitals As New List(Of Core.HospitalDto)
            For Each row As DataRow In New ClassDbFunctions().GetTable("SELECT * FROM hospital ORDER BY HOC_CODE").Rows
                hospitals.Add(New Core.HospitalDto With {.HospitalName = row("HOC_NAME"), .HospitalAddress1 = row("HOC_ADDRESS1"),
                    .HospitalAddress2 = row("HOC_ADDRESS2"), .HospitalAddress3 = row("HOC_ADDRESS3"), .HospitalAddress4 = row("HOC_ADDRESS4"),
                    .mailserverip = row("HOC_MAILSERVERIP"), .smtpport = row("HOC_SMTPPORT"), .flashmail = row("HOC_FLASHMAIL"),
                    .mailidpwd = row("HOC_MAILIDPWD"), .sslenable = row("HOC_SSLENABLE")})
            Next
            Return hospitals
        End Function
    End Class

    Public Class SettingsBLL
        Public Function GetHospitalSettings() As Core.HospitalSettingsDto
            Dim row As DataRow = New ClassDbFunctions().GetTable("SELECT HOC_FTPIMAGEPATH, HOC_FTPUSERNAME, HOC_FTPPASSWORD FROM hospital ORDER BY HOC_CODE LIMIT 1").Rows(0)
            Return New Core.HospitalSettingsDto With {.FtpImagePath = row("HOC_FTPIMAGEPATH").ToString(), .FtpUserName = row("HOC_FTPUSERNAME").ToString(),
                .FtpPassword = row("HOC_FTPPASSWORD").ToString()}
        End Function
    End Class

    Public Class InPatientBLL
        Private ReadOnly objDb As New ClassDbFunctions

        ''' <summary>Records the in-patient's discharge request: date (dd/MM/yyyy), reason R/E/T/Q/O, user.</summary>
        Public Sub RequestDischarge(ByVal ipNo As String, ByVal userCode As String, ByVal requestDate As String, ByVal reasonCode As String, ByVal remarks As String)
            objDb.Execute("UPDATE inpatient SET IPD_DISREQDATE = to_date(@p2, 'DD/MM/YYYY'), IPD_DISREASON = @p3, IPD_DISREQUSER = @p1, " &
                "IPD_DISREMARKS = @p4 WHERE IPD_IPNO = @p0", ipNo, userCode, requestDate, reasonCode, remarks)
        End Sub

        ''' <summary>Withdraws the in-patient's discharge request; False when there was none.</summary>
        Public Function CancelDischargeRequest(ByVal ipNo As String, ByVal userCode As String) As Boolean
            Return objDb.Execute("UPDATE inpatient SET IPD_DISREQDATE = NULL, IPD_DISREASON = NULL, IPD_DISREQUSER = @p1, IPD_DISREMARKS = NULL " &
                "WHERE IPD_IPNO = @p0 AND IPD_DISREQDATE IS NOT NULL", ipNo, userCode) > 0
        End Function
    End Class

End Namespace
