Imports System.Net.Mail
Imports System.IO
Imports System.Configuration
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Linq
Imports System.Net
Imports System.Text
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Public Class NS_DischargeRequest
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Insurance company name for the request being sent. It is loaded from ViewState key
    ''' insurancename inside the SaveButton_Click mail loop and read in that same loop. Only
    ''' LoadPageContent and LoadPageContent_opstatus write that key, and only when InsDesc is not
    ''' null, so otherwise it is Nothing.
    ''' </summary>
    Dim insurancename As String
    ''' <summary>
    ''' TPA name loaded from ViewState key tpaname in SaveButton_Click. A non-empty value sends the
    ''' mail to rows of TYPE T from GetInsurancebyname. An empty value, or Nothing (which VB
    ''' compares equal to ""), sends it instead to the insurance company rows of TYPE I.
    ''' </summary>
    Dim tpaname As String
    ''' <summary>
    ''' Runs on every request. It first clears any message left in divMessage, then checks the
    ''' session. Only the first GET fills the page; postbacks rely on control state and on the
    ''' ViewState keys set here and in LoadPageContent. Any exception is logged and the page is
    ''' returned as far as it got. That includes the one QueryLog throws before its own Try when the
    ''' hospital web image path is null.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ShowMessage("")
        Dim GenFunc As New GenFunction
        Dim objPreAppBll As New Cylaza.Mediware.CAS.Domain.InsuranceBLL
        Try
            GenFunc.CheckSession()
            If Not IsPostBack Then
                ' The decimal format string kept in hdndecimal is read by LoadPageContent when it
                ' formats PreReqAmnt, so it must be set before that call.
                hdndecimal.Value = objPreAppBll.FormatDecimal()


                ' LoadPageContent runs before QueryLog. LoadPageContent fills the detail labels,
                ' hidden fields and file grid. QueryLog then fills the query history and may
                ' overwrite txt_queryasked, txt_queryreplied and qryAskTo with the last logged
                ' entry.
                LoadPageContent()
                QueryLog()
                ' DocumentFileTypes is a comma-separated list of allowed extensions. If the
                ' setting is absent, ToString on the Nothing value fails. The catch then logs it,
                ' and the label text, hdnFIleTypes and the setStatus script below are never set.
                ViewState("sFileTypes") = ConfigurationManager.AppSettings("DocumentFileTypes")

                Dim sFileTypes As String() = ViewState("sFileTypes").ToString.Split(",")
                ' Example: a setting of "pdf,jpg" shows "pdf, jpg" here and makes hdnFIleTypes
                ' read "Upload pdf, jpg Files". Entries keep any spaces the setting already had.
                lbltypeNames.Text = String.Join(", ", sFileTypes)

                hdnFIleTypes.Value = "Upload " + lbltypeNames.Text + " Files"

                ' Passing True wraps the call in a document-ready handler, so setStatus runs only
                ' after the page and its scripts are loaded.
                RunScript("setStatus();", True)
            End If

        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    Protected Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSave.Click
        Try
            Dim objPreAppBll As New Cylaza.Mediware.CAS.Domain.InsuranceBLL
            Dim insurancerequest As New Cylaza.Mediware.CAS.Core.InsurancePreRequestMasterDto
            Dim hospitalinfo_list As New List(Of HospitalDto)
            Dim objHospitalBll As New HospitalBLL
            Dim objCriteria As New Criteria
            ' GetCriteria fills objCriteria before Retrieve uses it. The hospital rows returned
            ' drive the mail loop below, one pass per row. An empty list therefore saves the
            ' request but sends no mail.
            objCriteria.GetCriteria()
            hospitalinfo_list = objHospitalBll.Retrieve(objCriteria)
            ' Only a placeholder. Each recipient row below replaces it with a fresh message, and
            ' it is disposed when a row is skipped.
            Dim msg As New Net.Mail.MailMessage
            ' Fetched once per click. Its first cell is checked again before a file saved by
            ' FileUpload is attached, and a DBNull there throws into the generic failure message.
            Dim dtWeblink As DataTable = objPreAppBll.Getweblink
            ' uploadfile sets lblClaim to the cleaned upload name. When it is empty, no file was
            ' uploaded on this page, so the URL keys left from loading are blanked.
            If lblClaim.Value = "" Then
                Me.ViewState("Weburlreplcd") = ""
                Me.ViewState("Weburl") = ""
            End If
            ' Same reset for the other-files URL key when lblFile is empty.
            If lblFile.Value = "" Then
                Me.ViewState("Othrs_Weburl") = ""
            End If
            insurancerequest.EditUser = Session("UserCode")
            ' ReqNo must be in the query string. Without it ToString fails and the click ends in
            ' the generic error.
            insurancerequest.InsurancePreReqSlNo = Request.QueryString("ReqNo").ToString
            insurancerequest.Ins_Send_Remarks = txtRemarks.Value
            ' ViewState items is the tilde-separated list of file names uploaded on this page,
            ' e.g. "a.pdf~b.jpg~". It is Nothing when nothing was uploaded.
            insurancerequest.Ins_SendFilePath = Me.ViewState("items")
            ' P is the same type code this page passes to SaveQueryLog and GetQueryData, so the
            ' update and the query log refer to the same kind of record.
            insurancerequest.Type = "P"
            ' The S branch is the only one that updates the pre-request record and sends mail.
            If op_Status.Value = "S" Then
                ' When the loaded status in hdnPreReqStatus is I, the inner test against E is
                ' always true inside this branch. Sending is then refused with a warning, the
                ' remarks box is cleared and nothing is saved.
                If hdnPreReqStatus.Value = "I" Then
                    If op_Status.Value <> "E" Then
                        RunScript("ShowError('Warning','Please enter reply for internal query asked.');LoadQuery();")
                        txtRemarks.Value = ""
                        op_Status.Focus()
                        Exit Sub
                    End If
                End If
                ' The update is made before any mail is built. If mailing later throws, the record
                ' stays updated while the user sees "Failed to send preapproval request", so
                ' retrying repeats the update.
                If objPreAppBll.UpdateInsurancePreRequest(insurancerequest, "Send", "") = False Then
                    RunScript("ShowError('Error','Failed to Save');LoadQuery();")
                    Exit Sub
                End If
                ' One pass per hospital row. A missing server address is taken from config. A
                ' missing sender also takes the password from config and forces the SSL flag to 1,
                ' so the config sender never pairs with the row's own password. The port is always
                ' the row's own.
                For Each smtp As Cylaza.Mediware.CAS.Core.HospitalDto In hospitalinfo_list
                    If smtp.mailserverip = "" Then smtp.mailserverip = ConfigurationManager.AppSettings("MailServer")
                    If smtp.flashmail = "" Then
                        smtp.flashmail = ConfigurationManager.AppSettings("MailSender")
                        smtp.mailidpwd = ConfigurationManager.AppSettings("MailPassword")
                        smtp.sslenable = 1
                    End If
                    ' The template is read from disk on each pass and HtmlDecoded, so
                    ' entity-encoded markup in the file becomes real tags. Its [Head],
                    ' [INSURANCE], [INSURANCEADDRESS], [Date], [Content1], [PrintDate] and
                    ' [Address] placeholders are replaced below.
                    Dim sourcePath As String = Server.MapPath("~/Insurance/html/InsurancePreapproval.html")
                    Dim fileHTML As New FileInfo(sourcePath)
                    Dim reader As StreamReader = fileHTML.OpenText()
                    Dim body2 As String = Server.HtmlDecode(reader.ReadToEnd())
                    reader.Close()
                    Dim stringBuilder2 As Text.StringBuilder = New System.Text.StringBuilder()
                    ' Builds a one-row details table. The header cells here and the data row
                    ' further down must keep the same column order: Sl#, Patient No, Patient Name,
                    ' TPA, Insurance, Policy Name, Policy Type, Policy No, Doctor, No of Days,
                    ' Request Date, Requested Amount.
                    stringBuilder2.AppendLine("<table class='TableData' cellspacing='0' cellpadding='4' style='width:100%;'>")
                    stringBuilder2.AppendLine("<tr  style='vertical-align: middle;height:40px'>")

                    stringBuilder2.AppendLine("<td height='30' class='sl'  style='width:5%;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'>")
                    stringBuilder2.AppendLine("<strong style='float:left'>")
                    stringBuilder2.AppendLine("Sl#</strong></td>")
                    stringBuilder2.AppendLine("<td height='30' class='pno' style='width:12%;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'>")
                    stringBuilder2.AppendLine("<strong style='float:left'>")
                    stringBuilder2.AppendLine("Patient No</strong></td>")

                    stringBuilder2.AppendLine("<td height='25' class='pname' style='color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'>")
                    stringBuilder2.AppendLine("<strong style='float:left'>")
                    stringBuilder2.AppendLine("Patient Name </strong></td>")

                    stringBuilder2.AppendLine("<td class='Cpta' style='width:8%;text-align:left;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'><strong >")
                    stringBuilder2.AppendLine("TPA</strong></td>")

                    stringBuilder2.AppendLine("<td class='Cins' style='width:8%;text-align:left;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'><strong >")
                    stringBuilder2.AppendLine("Insurance</strong></td>")

                    stringBuilder2.AppendLine("<td height='25'class='Cplname'  style='width:15%;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'>")
                    stringBuilder2.AppendLine("<strong style='float:left'>")
                    stringBuilder2.AppendLine("Policy Name</strong></td>")

                    stringBuilder2.AppendLine("<td height='25' class='Cptype' style='width:15%;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'>")
                    stringBuilder2.AppendLine("<strong style='float:left'>")
                    stringBuilder2.AppendLine("Policy Type</strong></td>")


                    stringBuilder2.AppendLine("<td height='25' class='Cplno'  style='width:15%;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'>")
                    stringBuilder2.AppendLine("<strong style='float:left'>")
                    stringBuilder2.AppendLine("Policy No</strong></td>")

                    stringBuilder2.AppendLine("<td class='CDoc' style='width:12%;text-align:right;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'><strong >")
                    stringBuilder2.AppendLine("Doctor</strong></td>")

                    stringBuilder2.AppendLine("<td class='CDays' style='width:12%;text-align:right;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'><strong >")
                    stringBuilder2.AppendLine("No of Days</strong></td>")


                    stringBuilder2.AppendLine("<td class='CRdate' style='width:12%;text-align:right;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'><strong >")
                    stringBuilder2.AppendLine("Request Date</strong></td>")


                    stringBuilder2.AppendLine("<td class='CRamt' style='width:12%;text-align:right;color:#000;background-color:#DDDDDD;height:25px;margin-bottom:5px;'><strong >")
                    stringBuilder2.AppendLine("Requested Amount</strong></td>")
                    stringBuilder2.AppendLine("</tr>")

                    ' Reread from ViewState on each hospital pass. LoadPageContent wrote these
                    ' keys only when InsDesc and TpaName were not null.
                    insurancename = Me.ViewState("insurancename")
                    tpaname = Me.ViewState("tpaname")

                    stringBuilder2.AppendLine("<tr>")
                    ' The serial number is fixed at 1 because each mail describes a single
                    ' request. The other cells copy the label texts that LoadPageContent filled on
                    ' first load.
                    stringBuilder2.AppendLine("<td class='TableData' style='width:5%;text-align:left'>1</td>")
                    stringBuilder2.AppendLine("<td class='TableData'style='width:12%;white-space:normal;' >" & divLbl_pId.InnerText & "</td>")
                    stringBuilder2.AppendLine("<td class='TableData'style='white-space:normal;' >" & divLbl_PatientName.InnerText & "</td>")

                    ' TPA comes before Insurance, matching the header order above.
                    stringBuilder2.AppendLine("<td class='TableData'style='width:15%;white-space:normal;' >" & tpaname & "</td>")
                    stringBuilder2.AppendLine("<td class='TableData'style='width:8%;white-space:normal;' >" & insurancename & "</td>")

                    stringBuilder2.AppendLine("<td class='TableData'style='white-space:normal;' >" & divLbl_PolicyName.InnerText & "</td>")
                    stringBuilder2.AppendLine("<td class='TableData'style='white-space:normal;' >" & divLbl_PolicyType.InnerText & "</td>")

                    stringBuilder2.AppendLine("<td class='TableData'style='white-space:normal;' >" & divLbl_PolicyNo.InnerText & "</td>")

                    stringBuilder2.AppendLine("<td class='TableData'style='width:8%;white-space:normal;' >" & div_DoctorName.InnerText & "</td>")

                    stringBuilder2.AppendLine("<td class='TableData'style='width:8%;white-space:normal;' >" & divLbl_NoOfDays.InnerText & "</td>")


                    stringBuilder2.AppendLine("<td class='TableData'style='text-align:right;width:12%;white-space:normal;' >" & divLbl_ReqDate.InnerText & "</td>")
                    stringBuilder2.AppendLine("<td class='TableData'style='text-align:right;width:12%;white-space:normal;' >" & divLbl_ReqAmnt.InnerText & "</td>")
                    stringBuilder2.AppendLine("</tr>")
                    stringBuilder2.AppendLine("</table>")



                    ' Rendering the markup through a Literal and an HtmlTextWriter yields the
                    ' string ssHtmlList, which is substituted for [Content1].
                    Dim listContent2 As New Literal
                    listContent2.Text = stringBuilder2.ToString()
                    Dim sw2 As New StringBuilder()
                    Dim tw2 As New HtmlTextWriter(New StringWriter(sw2))
                    listContent2.RenderControl(tw2)
                    Dim ssHtmlList As String = sw2.ToString()



                    msg.IsBodyHtml = True
                    ' The [Head] placeholder and the mail subject both end with the patient name
                    ' as shown on the page.
                    body2 = Replace(body2, "[Head]", "Pre Approval Requested Details - " & divLbl_PatientName.InnerText)
                    body2 = Replace(body2, "[INSURANCE]", smtp.HospitalName)
                    body2 = Replace(body2, "[INSURANCEADDRESS]", smtp.HospitalAddress1 & ", " & smtp.HospitalAddress2 & smtp.HospitalAddress3 & ", " & smtp.HospitalAddress4)
                    ' [Date] uses the server culture for the month abbreviation. [PrintDate] uses
                    ' the invariant culture with a 12-hour clock and an AM/PM marker.
                    body2 = Replace(body2, "[Date]", Date.Today.Date.ToString("dd/MMM/yyyy"))
                    body2 = body2.Replace("[Content1]", ssHtmlList)
                    body2 = body2.Replace("[PrintDate]", Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture))

                    Dim dtinsu As DataTable = New DataTable
                    Dim insuremail As String = ""
                    If tpaname <> "" Then
                        dtinsu = objPreAppBll.GetInsurancebyname(tpaname.Trim)
                        If dtinsu.Rows.Count > 0 Then
                            For i As Integer = 0 To dtinsu.Rows.Count - 1
                                If dtinsu.Rows(i)("TYPE").ToString() = "T" Then
                                    Dim address As String = ""
                                    ' The address block is NAME and ADD1, then ADD2 and PHNO each
                                    ' on a new line only when non-empty. For example, a blank ADD2
                                    ' and a phone P give NAME<br/>ADD1<br/>P.
                                    address = dtinsu.Rows(i)("NAME").ToString() & "<br/>" & dtinsu.Rows(i)("ADD1").ToString()
                                    If dtinsu.Rows(i)("ADD2").ToString() <> "" Then
                                        address = address & "<br/>" & dtinsu.Rows(i)("ADD2").ToString()
                                    End If
                                    If dtinsu.Rows(i)("PHNO").ToString() <> "" Then
                                        address = address & "<br/>" & dtinsu.Rows(i)("PHNO").ToString()
                                    End If
                                    ' insuremail keeps the last non-empty EMAILID seen in this
                                    ' loop. A later row with a blank EMAILID is therefore sent to
                                    ' the earlier row's address rather than skipped.
                                    If dtinsu.Rows(i)("EMAILID").ToString() <> "" Then
                                        insuremail = dtinsu.Rows(i)("EMAILID").ToString()
                                    End If
                                    ' Replace removes the [Address] placeholder on the first
                                    ' matching row. Later rows leave body2 unchanged, so every
                                    ' message carries the first row's address.
                                    body2 = Replace(body2, "[Address]", address)
                                    ' EMAILREQ N skips mailing for this row. Any other value,
                                    ' including blank, sends.
                                    If dtinsu.Rows(i)("EMAILREQ").ToString() = "N" Then
                                        msg.Dispose()
                                    Else
                                        ' A fresh message per recipient, so To addresses and
                                        ' attachments do not build up across rows.
                                        msg = New Net.Mail.MailMessage With {.IsBodyHtml = True}
                                        msg.Subject = " Pre Approval Requested Details  - " & divLbl_PatientName.InnerText
                                        msg.Body = body2
                                        msg.From = New Net.Mail.MailAddress(smtp.flashmail)
                                        ' With no address known yet, the message is dropped
                                        ' unsent.
                                        If insuremail = "" Then
                                            msg.Dispose()
                                        Else
                                            msg.To.Add(insuremail)

                                            Dim pathim As String = Server.MapPath("~/img/HospitalLogo.png")
                                            ' The logo is attached with ContentId
                                            ' HospitalLogo.png, so a cid:HospitalLogo.png
                                            ' reference in the template HTML can show it inline.
                                            Dim logoimg As New Attachment(pathim)
                                            logoimg.ContentId = "HospitalLogo.png"
                                            msg.Attachments.Add(logoimg)
                                            'Folder Name
                                            Dim FtpimagePath As String = ""
                                            ' Pathforsent is the local temp copy that FileUpload
                                            ' saved. It is set only after an upload on this page
                                            ' and cleared by btngrdreload_cl when that file's row
                                            ' is removed. Only this latest file is attached, not
                                            ' the whole items list.
                                            If (Me.ViewState("Pathforsent") <> Nothing) Then
                                                ' A null web image path aborts the send. The
                                                ' exception reaches the outer catch, which shows the
                                                ' generic failure.
                                                If IsDBNull(dtWeblink.Rows(0).Item(0)) Then
                                                    Throw New Exception("Field HOC_WEB_IMAGEPATH in hospital table is empty")
                                                Else
                                                    FtpimagePath = dtWeblink.Rows(0).Item(0).ToString
                                                End If
                                                Dim PatientfolderNAme As String = ConfigurationManager.AppSettings("PatientFileFolder")
                                                If (IsNothing(PatientfolderNAme)) Then
                                                    PatientfolderNAme = "PatientDocs/"
                                                Else
                                                    If (String.IsNullOrEmpty(PatientfolderNAme)) Then
                                                        PatientfolderNAme = ""
                                                    Else
                                                        PatientfolderNAme = PatientfolderNAme + "/"
                                                    End If
                                                End If
                                                ' Wrapping the stored file path in a Uri and taking
                                                ' LocalPath turns it back into a file system path
                                                ' for the Attachment.
                                                Dim filePath As New Uri(Me.ViewState("Pathforsent"))
                                                Dim local As String = filePath.LocalPath
                                                Dim fileatt As New System.Net.Mail.Attachment(local)
                                                msg.Attachments.Add(fileatt)
                                            End If

                                            ' One SMTP client per message. Credentials are set
                                            ' only when a password exists; otherwise the client
                                            ' sends without them.
                                            Dim client As New System.Net.Mail.SmtpClient(smtp.mailserverip)
                                            If smtp.mailidpwd <> "" Then
                                                Dim basicauthenticationinfo As New System.Net.NetworkCredential(smtp.flashmail, smtp.mailidpwd)
                                                client.Credentials = basicauthenticationinfo
                                            End If
                                            ' The trimmed flag text is compared with the number 1
                                            ' through VB's implicit conversion, so a stored "1" or
                                            ' " 1 " enables SSL.
                                            If smtp.sslenable.Trim() = 1 Then
                                                client.EnableSsl = True
                                            Else
                                                client.EnableSsl = False
                                            End If
                                            client.Port = smtp.smtpport
                                            ' Message and client are disposed right after Send,
                                            ' which releases the attached files for this message.
                                            client.Send(msg)
                                            msg.Dispose()
                                            client.Dispose()
                                        End If
                                    End If
                                Else
                                    msg.Dispose()
                                End If
                            Next
                        End If
                    Else

                        ' Same flow as the TPA branch above, but for insurance company rows of
                        ' TYPE I. Here insurancename must not be Nothing, since Trim is called on
                        ' it.
                        dtinsu = objPreAppBll.GetInsurancebyname(insurancename.Trim)
                        If dtinsu.Rows.Count > 0 Then
                            For i As Integer = 0 To dtinsu.Rows.Count - 1
                                If dtinsu.Rows(i)("TYPE").ToString() = "I" Then
                                    Dim address As String = ""
                                    address = dtinsu.Rows(i)("NAME").ToString() & "<br/>" & dtinsu.Rows(i)("ADD1").ToString()
                                    If dtinsu.Rows(i)("ADD2").ToString() <> "" Then
                                        address = address & "<br/>" & dtinsu.Rows(i)("ADD2").ToString()
                                    End If
                                    If dtinsu.Rows(i)("PHNO").ToString() <> "" Then
                                        address = address & "<br/>" & dtinsu.Rows(i)("PHNO").ToString()
                                    End If
                                    If dtinsu.Rows(i)("EMAILID").ToString() <> "" Then
                                        insuremail = dtinsu.Rows(i)("EMAILID").ToString()
                                    End If
                                    body2 = Replace(body2, "[Address]", address)
                                    If dtinsu.Rows(i)("EMAILREQ").ToString() = "N" Then
                                        msg.Dispose()
                                    Else
                                        msg = New Net.Mail.MailMessage With {.IsBodyHtml = True}
                                        msg.Subject = " Pre Approval Requested Details   - " & divLbl_PatientName.InnerText
                                        msg.Body = body2
                                        msg.From = New Net.Mail.MailAddress(smtp.flashmail)
                                        If insuremail = "" Then
                                            msg.Dispose()
                                        Else
                                            msg.To.Add(insuremail)

                                            Dim pathim As String = Server.MapPath("~/img/HospitalLogo.png")
                                            Dim logoimg As New Attachment(pathim)
                                            logoimg.ContentId = "HospitalLogo.png"
                                            msg.Attachments.Add(logoimg)
                                            'Folder Name
                                            Dim FtpimagePath As String = ""
                                            If (Me.ViewState("Pathforsent") <> Nothing) Then
                                                If IsDBNull(dtWeblink.Rows(0).Item(0)) Then
                                                    Throw New Exception("Field HOC_WEB_IMAGEPATH in hospital table is empty")
                                                Else
                                                    FtpimagePath = dtWeblink.Rows(0).Item(0).ToString
                                                End If
                                                Dim PatientfolderNAme As String = ConfigurationManager.AppSettings("PatientFileFolder")
                                                If (IsNothing(PatientfolderNAme)) Then
                                                    PatientfolderNAme = "PatientDocs/"
                                                Else
                                                    If (String.IsNullOrEmpty(PatientfolderNAme)) Then
                                                        PatientfolderNAme = ""
                                                    Else
                                                        PatientfolderNAme = PatientfolderNAme + "/"
                                                    End If
                                                End If
                                                Dim filePath As New Uri(Me.ViewState("Pathforsent"))
                                                Dim local As String = filePath.LocalPath
                                                Dim fileatt As New System.Net.Mail.Attachment(local)
                                                msg.Attachments.Add(fileatt)
                                            End If

                                            Dim client As New System.Net.Mail.SmtpClient(smtp.mailserverip)
                                            If smtp.mailidpwd <> "" Then
                                                Dim basicauthenticationinfo As New System.Net.NetworkCredential(smtp.flashmail, smtp.mailidpwd)
                                                client.Credentials = basicauthenticationinfo
                                            End If
                                            If smtp.sslenable.Trim() = 1 Then
                                                client.EnableSsl = True
                                            Else
                                                client.EnableSsl = False
                                            End If
                                            client.Port = smtp.smtpport
                                            client.Send(msg)
                                            msg.Dispose()
                                            client.Dispose()
                                        End If
                                    End If
                                Else
                                    msg.Dispose()
                                End If
                            Next
                        End If
                    End If


                Next

            ElseIf op_Status.Value = "I" Or op_Status.Value = "E" Then
                If hdnPreReqStatus.Value <> op_Status.Value Then
                    If op_Status.Value = "I" Then
                        ' Asking (I) requires text in txt_queryasked.
                        If txt_queryasked.Value = "" Then
                            RunScript("ShowError('Warning','Please enter inernal query to ask.');LoadQuery();")
                            txt_queryasked.Focus()
                            Exit Sub
                        End If
                        ' SaveQueryLog gets the request number, type P, the new status, the query
                        ' text, doctor code, patient number, the addressee from qryAskTo, four
                        ' empty strings and the uploaded file list from ViewState items.
                        If objPreAppBll.SaveQueryLog(Request.QueryString("ReqNo"), "P", op_Status.Value, txt_queryasked.Value, hdnDoCode.Value, hdnPtNo.Value, qryAskTo.Value, "", "", "", "", Me.ViewState("items")) = False Then
                            RunScript("ShowError('Error','Failed to save query log');LoadQuery();")
                            Exit Sub
                        End If
                    ElseIf op_Status.Value = "E" Then
                        ' Replying (E) requires text in txt_queryreplied and logs it the same way
                        ' as an ask.
                        If txt_queryreplied.Value = "" Then
                            RunScript("ShowError('Warning','Please enter internal query to reply.');LoadQuery();")
                            txt_queryreplied.Focus()
                            Exit Sub
                        End If
                        If objPreAppBll.SaveQueryLog(Request.QueryString("ReqNo"), "P", op_Status.Value, txt_queryreplied.Value, hdnDoCode.Value, hdnPtNo.Value, qryAskTo.Value, "", "", "", "", Me.ViewState("items")) = False Then
                            RunScript("ShowError('Error','Failed to save query log');LoadQuery();")
                            Exit Sub
                        End If

                    End If

                Else
                    RunScript("ShowError('Warning','Please change the status.');LoadQuery();")
                    op_Status.Focus()
                    Exit Sub
                End If

            End If
            RunScript("ShowSuccess();")
            RunScript("window.parent.$('#CallingPageDiv').dialog('close');")
            RunScript(" window.parent.$('#btnShow').click();")
        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Error','Failed to send preapproval request');")
        End Try
    End Sub

    ''' <summary>
    ''' Called from client script as a page method. Being Shared, it sees no page controls or
    ''' ViewState, only the dictionary. The keys ptno, pattype, vscslno, divId, slno and flag must
    ''' all be present; a missing key throws before the Try, so the error reaches the caller instead
    ''' of the log.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    Public Shared Function btnRemovAFileSatus(ByVal paramData As Dictionary(Of String, String)) As String

        Dim pt_no As String = paramData("ptno")
        Dim type As String = paramData("pattype")
        Dim vscslno As String = paramData("vscslno")
        Dim divId As String = paramData("divId")
        Dim slno As String = paramData("slno")
        Dim flag As String = paramData("flag")
        Try
            Dim objbll As New InsuranceBLL
            Dim iErrCount As Integer = 0
            Dim bCodeOK As Boolean
            'add attachment 1 uploads
            If divId = "A" Then
                ' For divId A, flag 2 returns rmvStatA without calling the BLL. For divId C, flag
                ' 1 does the same and returns rmvStatC. Any other flag saves the path.
                If flag = "2" Then
                    'remove item from griddata
                    divId = "rmvStatA"
                Else
                    ' For IP patients the patient number is stored, otherwise the vscslno value. A
                    ' and C saves pass different second and fifth arguments to the same
                    ' SaveFilePath call.
                    bCodeOK = objbll.SaveFilePath(slno, "A", type, IIf(type = "IP", pt_no, vscslno), "A", flag, "")
                    If bCodeOK = False Then
                        iErrCount = iErrCount + 1
                        divId = "A"
                    End If
                End If

                'add attachment 2 uploads
            ElseIf divId = "C" Then
                If flag = "1" Then
                    'remove item from griddata
                    divId = "rmvStatC"
                Else
                    bCodeOK = objbll.SaveFilePath(slno, "P", type, IIf(type = "IP", pt_no, vscslno), "C", flag, "")
                    If bCodeOK = False Then
                        iErrCount = iErrCount + 1
                        divId = "C"
                    End If
                End If
            End If
            ' The result is "False" on a failed save or an exception. Otherwise it is divId: A or
            ' C after a save, a rmvStat marker for removal, or any other input echoed back.
            If iErrCount <> 0 Then
                'handle error 
                Return (False).ToString

            End If
        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return (False).ToString
        End Try
        Return divId
    End Function

    ''' <summary>
    ''' Fills every detail label, hidden field and the claim-file grid from GetInsurancePreRequest
    ''' for ReqNo. Header values come from row 0 and files from filtered rows, so the table can hold
    ''' one row per file. An empty table, or a null in a column read without an IsDBNull check,
    ''' throws; the catch logs it and leaves the page partly filled. Runs on first load and from
    ''' btnreload_cl.
    ''' </summary>
    Private Sub LoadPageContent()
        Try
            Dim objPatInfBll As New InsuranceBLL
            Dim insDtls_prerequest As DataTable = New DataTable
            Dim dtImageNList As DataTable
            Dim filteredTable As DataTable
            Dim drNew As DataRow
            Dim dtWeblink As DataTable
            Dim patientappendimage As String
            hdnSlno.Value = Request.QueryString("ReqNo")
            hdn_patientno.Value = Request.QueryString("Pt_No")

            'Load personal details
            insDtls_prerequest = objPatInfBll.GetInsurancePreRequest(Request.QueryString("ReqNo").ToString)
            ' The label reads "Pt_No / TYPE". uploadfile splits it on "/" to get the patient
            ' folder, so this format matters.
            divLbl_pId.InnerText = Request.QueryString("Pt_No").ToString() & " / " & insDtls_prerequest.Rows(0)("TYPE").ToString()
            divLbl_PatientName.InnerText = insDtls_prerequest.Rows(0)("SalDesc")
            ' A salutation ending in a dot gets a space before the name; otherwise ". " is added.
            ' "Dr" and "Dr." both end up as "Dr. " before the patient name.
            If insDtls_prerequest.Rows(0)("SalDesc").ToString().Trim().Last() = "." Then
                divLbl_PatientName.InnerText &= " " & insDtls_prerequest.Rows(0)("PatientName")
            Else
                divLbl_PatientName.InnerText &= ". " & insDtls_prerequest.Rows(0)("PatientName")
            End If


            hdnpatyp.Value = insDtls_prerequest.Rows(0)("TYPE").ToString()
            hdn_vsc_slno.Value = ""
            If Not IsDBNull(insDtls_prerequest.Rows(0)("InsDesc")) Then
                divLbl_InsComp.InnerText = insDtls_prerequest.Rows(0)("InsDesc")
                Me.ViewState("insurancename") = insDtls_prerequest.Rows(0)("InsDesc")
            End If

            ' ExtendStatus E puts the extension values in the main labels and the original request
            ' in lblDate, lblAmount and lblDays. N shows only the original, with the amount
            ' formatted. Any other value leaves these labels empty.
            If insDtls_prerequest.Rows(0)("ExtendStatus") = "E" Then
                divExtnd.Visible = True
                If Not IsDBNull(insDtls_prerequest.Rows(0)("INS_EXTDATE")) Then

                    divLbl_ReqDate.InnerText = insDtls_prerequest.Rows(0)("INS_EXTDATE")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("INSPRE_EXTAMT")) Then
                    divLbl_ReqAmnt.InnerText = insDtls_prerequest.Rows(0)("INSPRE_EXTAMT")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("INS_EXTSTAYDAY")) Then
                    divLbl_NoOfDays.InnerText = insDtls_prerequest.Rows(0)("INS_EXTSTAYDAY")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("PreReqDate")) Then
                    lblDate.Text = insDtls_prerequest.Rows(0)("PreReqDate")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("PreReqAmnt")) Then
                    lblAmount.Text = insDtls_prerequest.Rows(0)("PreReqAmnt")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("NoOfDays")) Then
                    lblDays.Text = insDtls_prerequest.Rows(0)("NoOfDays")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("BedNo")) Then
                    div_BedNo.InnerText = insDtls_prerequest.Rows(0)("BedNo")
                End If


            ElseIf insDtls_prerequest.Rows(0)("ExtendStatus") = "N" Then

                ' Format uses the pattern Page_Load stored in hdndecimal. On a reload postback,
                ' the hidden field still holds the posted value.
                divLbl_ReqAmnt.InnerText = Format(insDtls_prerequest.Rows(0)("PreReqAmnt"), hdndecimal.Value)
                divLbl_ReqDate.InnerText = insDtls_prerequest.Rows(0)("PreReqDate")
                ' Days and bed number are shown only for IP requests.
                If insDtls_prerequest.Rows(0)("Type") = "IP" Then
                    divLbl_NoOfDays.InnerText = insDtls_prerequest.Rows(0)("NoOfDays")
                    If Not IsDBNull(insDtls_prerequest.Rows(0)("BedNo")) Then
                        div_BedNo.InnerText = insDtls_prerequest.Rows(0)("BedNo")
                    End If
                End If
                divExtnd.Visible = False

            End If


            If Not IsDBNull(insDtls_prerequest.Rows(0)("TpaName")) Then
                divLbl_TpaName.InnerText = insDtls_prerequest.Rows(0)("TpaName")
                Me.ViewState("tpaname") = insDtls_prerequest.Rows(0)("TpaName")
            End If
            If Not IsDBNull(insDtls_prerequest.Rows(0)("INS_REASON")) Then
                txtReason.InnerText = insDtls_prerequest.Rows(0)("INS_REASON")
            End If
            divLbl_PolicyName.InnerText = insDtls_prerequest.Rows(0)("PolicyName")
            If Not IsDBNull(insDtls_prerequest.Rows(0)("PolicyType")) Then
                If insDtls_prerequest.Rows(0)("PolicyType") = "I" Then
                    divLbl_PolicyType.InnerText = "Individual"
                ElseIf insDtls_prerequest.Rows(0)("PolicyType") = "G" Then
                    divLbl_PolicyType.InnerText = "Group"
                End If
            End If
            divLbl_PolicyNo.InnerText = insDtls_prerequest.Rows(0)("PolicyNo")
            If Not IsDBNull(insDtls_prerequest.Rows(0)("DoctorName")) Then
                div_DoctorName.InnerText = insDtls_prerequest.Rows(0)("DoctorName")
            Else
                div_DoctorName.InnerText = ""
            End If
            ' Doctor code and patient number are kept in hidden fields because SaveButton_Click
            ' passes them to SaveQueryLog.
            If Not IsDBNull(insDtls_prerequest.Rows(0)("INS_DOCODE")) Then hdnDoCode.Value = insDtls_prerequest.Rows(0)("INS_DOCODE")
            hdnPtNo.Value = Request.QueryString("Pt_No").ToString
            ' The Status parameter, or empty when it is absent. op_Status is preselected with it
            ' except when it is N.
            hdnPreReqStatus.Value = IIf(IsNothing(Request.QueryString("Status")) = True, "", Request.QueryString("Status"))
            If hdnPreReqStatus.Value <> "N" Then op_Status.Value = hdnPreReqStatus.Value


            Dim objPreAppBll As New Cylaza.Mediware.CAS.Domain.InsuranceBLL
            dtWeblink = objPreAppBll.Getweblink
            ' The first cell of Getweblink is the web base for patient files. A null value aborts
            ' the rest of the load through the catch.
            If IsDBNull(dtWeblink.Rows(0).Item(0)) Then
                Throw New Exception("Field HOC_WEB_IMAGEPATH in hospital table is empty")
            Else
                patientappendimage = dtWeblink.Rows(0).Item(0).ToString
            End If
            dtImageNList = New DataTable
            filteredTable = New DataTable
            Dim iCount As Integer = 0
            dtImageNList.Columns.Add("SlNo")
            dtImageNList.Columns.Add("sfpath")
            dtImageNList.Columns.Add("sfilepath")
            dtImageNList.Columns.Add("IQC_SLNO")
            dtImageNList.Columns.Add("IDN_SEQUENCE")

            ' A null filepath on row 0 means no files: the link is cleared and the icon hidden.
            ' Otherwise the link and grid are built.
            If Not IsDBNull(insDtls_prerequest.Rows(0)("filepath")) Then

                ImgClaim.Visible = False
                hidFolderName.Value = "PreApprovalRequest"
                ' Patient folder setting: absent or empty gives PatientDocs/, and any other value
                ' gets a trailing slash, so Docs becomes Docs/.
                Dim PatientfolderNAme As String = ConfigurationManager.AppSettings("PatientFileFolder")
                If (IsNothing(PatientfolderNAme)) Or (PatientfolderNAme = "") Then
                    PatientfolderNAme = "PatientDocs/"
                Else
                    If (String.IsNullOrEmpty(PatientfolderNAme)) Then
                        PatientfolderNAme = ""
                    Else
                        PatientfolderNAme = PatientfolderNAme + "/"
                    End If
                End If

                ' Example link: base B, folder PatientDocs/ and patient 123 give
                ' B/PatientDocs/123/PreApprovalRequest/ followed by row 0's sfilepath.
                _a_claim.HRef = patientappendimage + "/" + PatientfolderNAme + hdn_patientno.Value + "/" + hidFolderName.Value.Trim() + "/" & insDtls_prerequest.Rows(0)("sfilepath")

                Dim slno As String = ""
                hdnPreReqStatus.Value = IIf(IsNothing(Request.QueryString("Status")) = True, "", Request.QueryString("Status"))

                ' Files are filtered by IDC_STATUS: for extended requests by the current op_Status
                ' value, otherwise by the Status parameter. Only documents stored under that
                ' status are listed.
                If insDtls_prerequest.Rows(0)("ExtendStatus") = "E" Then
                    insDtls_prerequest.DefaultView.RowFilter = "IDC_STATUS = '" + op_Status.Value + "' "
                Else
                    insDtls_prerequest.DefaultView.RowFilter = "IDC_STATUS = '" + hdnPreReqStatus.Value + "' "
                End If

                filteredTable = insDtls_prerequest.DefaultView.ToTable()

                ' Rows are numbered from 1 in filter order. sfpath keeps the stored name, and
                ' sfilepath holds the full web link.
                For iCount = 0 To filteredTable.Rows.Count - 1
                    slno = iCount + 1
                    drNew = dtImageNList.NewRow
                    drNew.Item("SlNo") = slno
                    drNew.Item("sfpath") = filteredTable.Rows(iCount)("filepath").ToString()
                    drNew.Item("sfilepath") = patientappendimage + "/" + PatientfolderNAme + hdn_patientno.Value + "/" + hidFolderName.Value.Trim() + "/" & filteredTable.Rows(iCount)("filepath")
                    drNew.Item("IQC_SLNO") = filteredTable.Rows(iCount)("IQC_SLNO").ToString()
                    drNew.Item("IDN_SEQUENCE") = filteredTable.Rows(iCount)("IDN_SEQUENCE").ToString()
                    drNew.EndEdit()
                    dtImageNList.Rows.Add(drNew)
                Next
                Dim claimFileName As String = insDtls_prerequest.Rows(0)("sfilepath").ToString()
                Me.ViewState("Weburlreplcd") = claimFileName
                _a_claim.InnerText = claimFileName
                ImgClaim.Visible = True
                ' 3 marks files loaded from the record; uploadfile sets 1 for a new upload.
                hdnCheckFileUploaded1.Value = "3"
                RunScript("$('#ImgClaim').show();")
            Else
                _a_claim.HRef = ""
                _a_claim.InnerText = ""
                ImgClaim.Visible = False
                RunScript("$('#ImgClaim').hide();")
            End If

            ' On a reload the grid still holds the rows from the previous postback. When a claim
            ' file name is stored, the old last row is appended after the fresh ones, so a
            ' just-uploaded row survives. Its SlNo is the old row count; with 3 old rows, iCount
            ' is 2 and SlNo is 3.
            If gridclaimfile_list.Rows.Count > 0 Then
                If (Me.ViewState("Weburlreplcd") <> Nothing Or Me.ViewState("Weburlreplcd") <> "") Then
                    iCount = gridclaimfile_list.Rows.Count - 1
                    drNew = dtImageNList.NewRow
                    drNew.Item("SlNo") = iCount + 1
                    drNew.Item("sfpath") = CType(gridclaimfile_list.Rows(iCount).FindControl("txt_cl_filename"), HtmlInputText).Value
                    drNew.Item("sfilepath") = CType(gridclaimfile_list.Rows(iCount).FindControl("hid_cl_filepath"), HtmlInputHidden).Value
                    drNew.Item("IQC_SLNO") = CType(gridclaimfile_list.Rows(iCount).FindControl("hidIqcSlno_cl"), HtmlInputHidden).Value
                    drNew.Item("IDN_SEQUENCE") = CType(gridclaimfile_list.Rows(iCount).FindControl("hidseq_cl"), HtmlInputHidden).Value
                    drNew.EndEdit()
                    dtImageNList.Rows.Add(drNew)
                End If
            End If
            gridclaimfile_list.DataSource = dtImageNList
            gridclaimfile_list.DataBind()
        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Same load as LoadPageContent, run by btnreload_opstatus, with three differences. The patient
    ''' name has no salutation. Files are filtered by hdn_opstatus. A filter with no matches hides
    ''' the claim icon instead of showing an empty list. The previous grid's last row is not carried
    ''' over.
    ''' </summary>
    Private Sub LoadPageContent_opstatus()
        Try
            Dim objPatInfBll As New InsuranceBLL
            Dim insDtls_prerequest As DataTable = New DataTable
            Dim dtImageNList As DataTable
            Dim filteredTable As DataTable
            Dim drNew As DataRow
            Dim dtWeblink As DataTable
            Dim patientappendimage As String
            hdnSlno.Value = Request.QueryString("ReqNo")
            hdn_patientno.Value = Request.QueryString("Pt_No")

            'Load personal details
            insDtls_prerequest = objPatInfBll.GetInsurancePreRequest(Request.QueryString("ReqNo").ToString)
            divLbl_pId.InnerText = Request.QueryString("Pt_No").ToString() & " / " & insDtls_prerequest.Rows(0)("TYPE").ToString()
            divLbl_PatientName.InnerText = insDtls_prerequest.Rows(0)("PatientName")
            hidFolderName.Value = "PreApprovalRequest"

            hdnpatyp.Value = insDtls_prerequest.Rows(0)("TYPE").ToString()
            hdn_vsc_slno.Value = ""
            If Not IsDBNull(insDtls_prerequest.Rows(0)("InsDesc")) Then
                divLbl_InsComp.InnerText = insDtls_prerequest.Rows(0)("InsDesc")
                Me.ViewState("insurancename") = insDtls_prerequest.Rows(0)("InsDesc")
            End If
            If insDtls_prerequest.Rows(0)("ExtendStatus") = "E" Then
                divExtnd.Visible = True
                If Not IsDBNull(insDtls_prerequest.Rows(0)("INS_EXTDATE")) Then

                    divLbl_ReqDate.InnerText = insDtls_prerequest.Rows(0)("INS_EXTDATE")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("INSPRE_EXTAMT")) Then
                    divLbl_ReqAmnt.InnerText = insDtls_prerequest.Rows(0)("INSPRE_EXTAMT")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("INS_EXTSTAYDAY")) Then
                    divLbl_NoOfDays.InnerText = insDtls_prerequest.Rows(0)("INS_EXTSTAYDAY")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("PreReqDate")) Then
                    lblDate.Text = insDtls_prerequest.Rows(0)("PreReqDate")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("PreReqAmnt")) Then
                    lblAmount.Text = insDtls_prerequest.Rows(0)("PreReqAmnt")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("NoOfDays")) Then
                    lblDays.Text = insDtls_prerequest.Rows(0)("NoOfDays")
                End If
                If Not IsDBNull(insDtls_prerequest.Rows(0)("BedNo")) Then
                    div_BedNo.InnerText = insDtls_prerequest.Rows(0)("BedNo")
                End If


            ElseIf insDtls_prerequest.Rows(0)("ExtendStatus") = "N" Then

                divLbl_ReqAmnt.InnerText = Format(insDtls_prerequest.Rows(0)("PreReqAmnt"), hdndecimal.Value)
                divLbl_ReqDate.InnerText = insDtls_prerequest.Rows(0)("PreReqDate")
                If insDtls_prerequest.Rows(0)("Type") = "IP" Then
                    divLbl_NoOfDays.InnerText = insDtls_prerequest.Rows(0)("NoOfDays")
                    If Not IsDBNull(insDtls_prerequest.Rows(0)("BedNo")) Then
                        div_BedNo.InnerText = insDtls_prerequest.Rows(0)("BedNo")
                    End If
                End If
                divExtnd.Visible = False

            End If


            If Not IsDBNull(insDtls_prerequest.Rows(0)("TpaName")) Then

                divLbl_TpaName.InnerText = insDtls_prerequest.Rows(0)("TpaName")
                Me.ViewState("tpaname") = insDtls_prerequest.Rows(0)("TpaName")
            End If
            If Not IsDBNull(insDtls_prerequest.Rows(0)("INS_REASON")) Then
                txtReason.InnerText = insDtls_prerequest.Rows(0)("INS_REASON")
            End If
            divLbl_PolicyName.InnerText = insDtls_prerequest.Rows(0)("PolicyName")
            If Not IsDBNull(insDtls_prerequest.Rows(0)("PolicyType")) Then
                If insDtls_prerequest.Rows(0)("PolicyType") = "I" Then
                    divLbl_PolicyType.InnerText = "Individual"
                ElseIf insDtls_prerequest.Rows(0)("PolicyType") = "G" Then
                    divLbl_PolicyType.InnerText = "Group"
                End If
            End If
            divLbl_PolicyNo.InnerText = insDtls_prerequest.Rows(0)("PolicyNo")
            If Not IsDBNull(insDtls_prerequest.Rows(0)("DoctorName")) Then
                div_DoctorName.InnerText = insDtls_prerequest.Rows(0)("DoctorName")
            Else
                div_DoctorName.InnerText = ""
            End If

            If Not IsDBNull(insDtls_prerequest.Rows(0)("INS_DOCODE")) Then hdnDoCode.Value = insDtls_prerequest.Rows(0)("INS_DOCODE")
            hdnPtNo.Value = Request.QueryString("Pt_No").ToString
            hdnPreReqStatus.Value = IIf(IsNothing(Request.QueryString("Status")) = True, "", Request.QueryString("Status"))
            If hdnPreReqStatus.Value <> "N" Then op_Status.Value = hdnPreReqStatus.Value


            Dim objPreAppBll As New Cylaza.Mediware.CAS.Domain.InsuranceBLL
            dtWeblink = objPreAppBll.Getweblink
            If IsDBNull(dtWeblink.Rows(0).Item(0)) Then
                Throw New Exception("Field HOC_WEB_IMAGEPATH in hospital table is empty")
            Else
                patientappendimage = dtWeblink.Rows(0).Item(0).ToString
            End If
            dtImageNList = New DataTable
            filteredTable = New DataTable
            Dim iCount As Integer = 0
            dtImageNList.Columns.Add("SlNo")
            dtImageNList.Columns.Add("sfpath")
            dtImageNList.Columns.Add("sfilepath")
            dtImageNList.Columns.Add("IQC_SLNO")
            dtImageNList.Columns.Add("IDN_SEQUENCE")
            If Not IsDBNull(insDtls_prerequest.Rows(0)("filepath")) Then

                ImgClaim.Visible = False
                Dim PatientfolderNAme As String = ConfigurationManager.AppSettings("PatientFileFolder")
                If (IsNothing(PatientfolderNAme)) Then
                    PatientfolderNAme = "PatientDocs/"
                Else
                    If (String.IsNullOrEmpty(PatientfolderNAme)) Then
                        PatientfolderNAme = ""
                    Else
                        PatientfolderNAme = PatientfolderNAme + "/"
                    End If
                End If

                ' Same link layout as in LoadPageContent: base, patient folder, patient number,
                ' PreApprovalRequest, then row 0's sfilepath.
                _a_claim.HRef = patientappendimage + "/" + PatientfolderNAme + hdn_patientno.Value + "/" + hidFolderName.Value.Trim() + "/" & insDtls_prerequest.Rows(0)("sfilepath")

                Dim slno As String = ""
                hdnPreReqStatus.Value = IIf(IsNothing(Request.QueryString("Status")) = True, "", Request.QueryString("Status"))

                ' hdn_opstatus is never set in this class, so its posted value decides which files
                ' are listed. An empty value matches only rows whose IDC_STATUS is empty.
                insDtls_prerequest.DefaultView.RowFilter = "IDC_STATUS = '" + hdn_opstatus.Value + "' "
                filteredTable = insDtls_prerequest.DefaultView.ToTable()
                If filteredTable.Rows.Count > 0 Then

                    For iCount = 0 To filteredTable.Rows.Count - 1
                        slno = iCount + 1
                        drNew = dtImageNList.NewRow
                        drNew.Item("SlNo") = slno
                        drNew.Item("sfpath") = filteredTable.Rows(iCount)("filepath").ToString()
                        drNew.Item("sfilepath") = patientappendimage + "/" + PatientfolderNAme + hdn_patientno.Value + "/" + hidFolderName.Value.Trim() + "/" & filteredTable.Rows(iCount)("filepath")
                        drNew.Item("IQC_SLNO") = filteredTable.Rows(iCount)("IQC_SLNO").ToString()
                        drNew.Item("IDN_SEQUENCE") = filteredTable.Rows(iCount)("IDN_SEQUENCE").ToString()
                        drNew.EndEdit()
                        dtImageNList.Rows.Add(drNew)
                    Next
                    Dim claimFileName As String = insDtls_prerequest.Rows(0)("sfilepath").ToString()
                    Me.ViewState("Weburlreplcd") = claimFileName
                    _a_claim.InnerText = claimFileName
                    ImgClaim.Visible = True

                    hdnCheckFileUploaded1.Value = "3"
                    RunScript("$('#ImgClaim').show();")
                    ' Moves the icon into place from client script once it is shown.
                    RunScript("$('#ImgClaim').attr('style', 'width:2%;position:absolute;top:243px;display:normal');")
                Else
                    ImgClaim.Visible = False
                    ImgClaim.Style("display") = "normal"
                    RunScript("$('#ImgClaim').hide();")
                    ImgClaim.Style("display") = "normal"
                End If
            Else
                _a_claim.HRef = ""
                _a_claim.InnerText = ""
                ImgClaim.Visible = False
                RunScript("$('#ImgClaim').hide();")
            End If
            gridclaimfile_list.DataSource = dtImageNList
            gridclaimfile_list.DataBind()
        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Each call registers its own script block. ScriptManager emits only the first block for a
    ''' given type and key, so the key combines the current second with Rnd to let several scripts
    ''' from one request all run. With addScriptTag True, the script is wrapped in a document-ready
    ''' handler.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If (addScriptTag) Then
            Script = "$(document).ready(function() {   " + Script + "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

    ''' <summary>
    ''' Empty text clears and hides divMessage. Otherwise the text goes into a single-quoted jQuery
    ''' html call, so it must contain no single quote. By default it fades out after 6 seconds.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim sScript As String
        If sMessage = "" Then
            sScript = "$('#divMessage').html('').hide();"
        Else
            sScript = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            If bAutoHide Then
                sScript += "$('#divMessage').delay(6000).fadeOut('slow');"
            End If
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(500), sScript, True)
    End Sub

    ''' <summary>
    ''' Uses IpNo from the query string and the session user. An empty hidSelectedDate shows Invalid
    ''' Date and returns False before the BLL is called. Any exception is logged and returns False.
    ''' The BLL call's result is not checked, so True means only that no exception occurred.
    ''' </summary>
    Public Function RequestDischarge() As Boolean
        Try
            Dim bll As New InPatientBLL
            Dim sIPNo As String = Request.QueryString("IpNo").ToString
            Dim sUserCode As String = Session("UserCode").ToString
            If hidSelectedDate.Value.Trim.Length = 0 Then
                ShowMessage("Invalid Date")
                Return False
            End If
            Dim sDocCode As String = op_DischargeReason.Value
            bll.RequestDischarge(sIPNo, sUserCode, hidSelectedDate.Value, sDocCode, "")
            ShowMessage("Data Saved")
            Return True
        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the BLL result directly. It also returns False when an exception occurs, after
    ''' logging it.
    ''' </summary>
    Public Function CancelDischarge() As Boolean
        Try
            Dim bll As New InPatientBLL
            Dim sIPNo As String = Request.QueryString("IpNo").ToString
            Dim sUserCode As String = Session("UserCode").ToString
            Return bll.CancelDischargeRequest(sIPNo, sUserCode)
        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Calls uploadfile only when a file was posted, then moves focus to qryAskTo for the next
    ''' step.
    ''' </summary>
    Protected Sub btn_upload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_upload.Click
        If txt_fileupload.HasFile Then
            uploadfile()
            qryAskTo.Focus()
        Else
            RunScript("ShowError('Warning','Please select a file to upload.');", True)
        End If
    End Sub
    ''' <summary>
    ''' Checks the posted file's extension and hands the file to FileUpload. The temp folder is
    ''' Documents\Temp beside the page's parent folder on the server. The remote folder is patient
    ''' folder, then patient number, then PreApprovalRequest.
    ''' </summary>
    Public Sub uploadfile()
        Dim tempFolder As String = Server.MapPath(".") & "\..\Documents\Temp\"
        ' divLbl_pId holds "Pt_No / TYPE", so part 0 trimmed is the patient number; "123 / IP"
        ' gives 123.
        Dim patientIdParts As String() = divLbl_pId.InnerText.Split("/")
        Dim PatientfolderNAme As String = ""

        hidFolderName.Value = "PreApprovalRequest"

        PatientfolderNAme = ConfigurationManager.AppSettings("PatientFileFolder")

        If (IsNothing(PatientfolderNAme)) Or PatientfolderNAme = "" Then
            PatientfolderNAme = "PatientDocs/"
        Else
            If (String.IsNullOrEmpty(PatientfolderNAme)) Then
                PatientfolderNAme = ""
            Else
                PatientfolderNAme = PatientfolderNAme + "/"
            End If
        End If
        ' Example: with the setting absent and patient 123, this gives
        ' PatientDocs/123/PreApprovalRequest/. The last argument to FileUpload is
        ' PatientDocs/123/, which FolderCreate creates when the target's parent is missing.
        Dim folderName As String = PatientfolderNAme + patientIdParts(0).Trim + "/" + hidFolderName.Value.Trim + "/"


        Try
            If txt_fileupload.HasFile Then
                If txt_fileupload.HasFile Then
                    hdnCheckFileUploaded1.Value = "1"

                    Dim flnm As String = txt_fileupload.FileName
                    hdnClaimFile.Value = txt_fileupload.FileName
                    Dim sFileName As String = flnm
                    ' Only spaces are removed, whichever character triggered the test, so
                    ' underscores stay: "my scan_1.pdf" becomes "myscan_1.pdf". hdnClaimFile keeps
                    ' the original name.
                    If sFileName.Contains(" ") Or sFileName.Contains("_") Then
                        flnm = sFileName.Replace(" ", "")
                    End If
                    Me.ViewState("filename") = flnm
                    lblClaim.Value = flnm


                    ViewState("sFileTypes") = ConfigurationManager.AppSettings("DocumentFileTypes")
                    Dim sFileTypes As String() = ViewState("sFileTypes").ToString.Split(",")

                    ' The text after the last dot must equal one trimmed configured type exactly,
                    ' case included. With types "pdf, jpg", "a.jpg" passes and "a.JPG" fails.
                    Dim ListType1 = From type In sFileTypes
                                    Let i = flnm.Substring(flnm.LastIndexOf(".") + 1).Trim(), t = type.Trim()
                                    Where t = i And type <> ""
                                    Select type

                    ' No match gives Nothing, which VB compares equal to "", so the upload is
                    ' refused.
                    If ListType1.FirstOrDefault = "" Then
                        RunScript("ShowError('Warning','Invalid file type.');")
                        Exit Sub
                    End If

                    ' FileUpload gets the original posted name, not flnm. It removes spaces from
                    ' the base name itself.
                    Dim isfileuploaded As Boolean = FileUpload(txt_fileupload.FileName, tempFolder, folderName, PatientfolderNAme + patientIdParts(0).Trim + "/")

                    ' A False result shows no message to the user.
                    If isfileuploaded Then
                        RunScript("ShowError('Info','File uploaded successfully.');")
                    Else
                        If (txt_fileupload.FileName <> "") Then
                        End If
                    End If

                End If
            Else
                RunScript("ShowError('Warning','File cannot be blank.');")
                txt_fileupload.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Creates the remote folder, saves a timestamped copy in the temp folder, pushes it by FTP,
    ''' records the name in ViewState and appends a grid row. FTP host and credentials come from
    ''' hospital settings. Any exception is logged and returns False; that includes a failed FTP
    ''' store rethrown by uploadfile. The temp copy may already exist when that happens.
    ''' </summary>
    Private Function FileUpload(FileName As String, sFilePath As String, folderName As String, patientfolder As String) As Boolean
        Dim objInsurance As New Cylaza.Mediware.CAS.Domain.InsuranceBLL

        Dim ftp As String = ""
        Dim userName As String = ""
        Dim pass As String = ""
        Try
            Dim objSettingsBll As New SettingsBLL
            Dim hsOfSettingsDto As HospitalSettingsDto = objSettingsBll.GetHospitalSettings()
            Dim name() As String
            ' Three slots: base name, extension and an unused third. Length is always 3, so the
            ' extension is always appended after a dot.
            name = New String(2) {}
            ftp = hsOfSettingsDto.FtpImagePath
            userName = hsOfSettingsDto.FtpUserName
            pass = hsOfSettingsDto.FtpPassword


            If FolderCreate(folderName, userName, pass, ftp, patientfolder) Then
                Dim index As Integer = FileName.LastIndexOf(".")

                ' A name with no dot, or one that starts with one, leaves name(0) Nothing. The
                ' Replace below then throws, and the catch returns False.
                If index > 0 Then
                    name(0) = FileName.Substring(0, index)
                    name(1) = FileName.Substring(index + 1)
                End If
                Dim fname As String = name(0)
                fname = fname.Replace(" ", "")

                If name.Length > 1 Then
                    fname = fname & "." & name(1)
                End If
                ' Day, month, year, hour, minute and second are joined without padding or
                ' separators. Day 1 of month 12 and day 11 of month 2 both start with "112".
                Dim dateParts As String() = New String(5) {}

                dateParts(0) = DateTime.Now.Day.ToString().Trim()
                dateParts(1) = DateTime.Now.Month.ToString().Trim()
                dateParts(2) = DateTime.Now.Year.ToString().Trim()
                dateParts(3) = DateTime.Now.Hour.ToString().Trim()
                dateParts(4) = DateTime.Now.Minute.ToString().Trim()
                dateParts(5) = DateTime.Now.Second.ToString().Trim

                Dim ts As String = String.Concat(dateParts)
                ' The local copy is named timestamp plus cleaned name. The FTP target below uses
                ' the cleaned name alone, without the timestamp.
                txt_fileupload.SaveAs(sFilePath + ts + fname)
                ' Pathforsent keeps only the latest upload, and SaveButton_Click attaches that
                ' file to the outgoing mail.
                Me.ViewState("Pathforsent") = sFilePath + ts + fname
                ' uploadfile either returns True or throws, so its result is not needed here.
                uploadfile(sFilePath + ts + fname, ftp + "/" + folderName + "/" + fname, userName, pass)
                Dim dtWeblink As DataTable = objInsurance.Getweblink
                ' Web base for the grid link, or empty when null. Unlike the other readers of this
                ' value, a null here does not abort.
                Dim Weburl As String = IIf(IsDBNull(dtWeblink.Rows(0).Item("HOC_WEB_IMAGEPATH")) = True, "", dtWeblink.Rows(0).Item("HOC_WEB_IMAGEPATH"))
                Me.ViewState("Weburl") = fname


                If fname <> "" Then
                    Dim dtImageNList As New DataTable
                    Dim iCount As Integer = 0
                    ' Appends the name and a tilde to the items list. On the first upload
                    ' ViewState returns Nothing, and += leaves just the new entry.
                    Me.ViewState("items") += fname + "~"
                    dtImageNList.Columns.Add("SlNo")
                    dtImageNList.Columns.Add("sfpath")
                    dtImageNList.Columns.Add("sfilepath")
                    dtImageNList.Columns.Add("IQC_SLNO")
                    dtImageNList.Columns.Add("IDN_SEQUENCE")
                    Dim drNew As DataRow
                    ' Existing grid rows are copied until the first row with a blank IQC_SLNO.
                    ' That row and every row after it are dropped.
                    For iCount = 0 To gridclaimfile_list.Rows.Count - 1
                        If CType(gridclaimfile_list.Rows(iCount).FindControl("hidIqcSlno_cl"), HtmlInputHidden).Value <> "" Then
                            drNew = dtImageNList.NewRow
                            drNew.Item("SlNo") = gridclaimfile_list.Rows(iCount).Cells(0).Text
                            drNew.Item("sfpath") = CType(gridclaimfile_list.Rows(iCount).FindControl("txt_cl_filename"), HtmlInputText).Value
                            drNew.Item("sfilepath") = CType(gridclaimfile_list.Rows(iCount).FindControl("hid_cl_filepath"), HtmlInputHidden).Value
                            drNew.Item("IQC_SLNO") = CType(gridclaimfile_list.Rows(iCount).FindControl("hidIqcSlno_cl"), HtmlInputHidden).Value
                            drNew.Item("IDN_SEQUENCE") = CType(gridclaimfile_list.Rows(iCount).FindControl("hidseq_cl"), HtmlInputHidden).Value
                            drNew.EndEdit()
                            dtImageNList.Rows.Add(drNew)
                        Else
                            Exit For
                        End If
                    Next
                    ' After a full loop iCount equals the row count; after Exit For it is the
                    ' blank row's index. The new SlNo is that plus one, so 2 copied rows give SlNo
                    ' 3. The new row gets the request number as IQC_SLNO and an empty sequence.
                    dtImageNList.Rows.Add(iCount + 1, fname, Weburl + "/" + folderName + "/" + fname, hdnSlno.Value, "")

                    gridclaimfile_list.DataSource = dtImageNList
                    gridclaimfile_list.DataBind()

                    ImgClaim.Visible = True
                End If
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Stores the local file at FtpFileName with one STOR request in passive binary mode, after
    ''' reading the whole file into memory. Returns True on success. A WebException is logged and
    ''' rethrown, so callers see failure as an exception, never as False.
    ''' </summary>
    Private Function uploadfile(SourceFile As String, FtpFileName As String, ftpUserName As String, ftpPassword As String) As Boolean
        Try
            Dim req As FtpWebRequest = DirectCast(WebRequest.Create(FtpFileName), FtpWebRequest)
            req.Method = "STOR"
            req.Credentials = New NetworkCredential(ftpUserName, ftpPassword)
            req.UsePassive = True
            req.UseBinary = True
            req.KeepAlive = False
            Dim bFile As Byte()

            Using srcStream As New FileStream(SourceFile, FileMode.Open)
                bFile = New Byte(CInt(srcStream.Length) - 1) {}
                srcStream.Read(bFile, 0, CInt(srcStream.Length))
                srcStream.Flush()
                srcStream.Close()
            End Using

            ' ContentLength is set before GetRequestStream so the request knows how many bytes
            ' follow.
            req.ContentLength = bFile.Length
            Dim reqStream As Stream = req.GetRequestStream()
            reqStream.Write(bFile, 0, bFile.Length)
            reqStream.Close()

            ' GetResponse completes the transfer and raises WebException when the server replies
            ' with an error code.
            Dim ftpResponse As FtpWebResponse = DirectCast(req.GetResponse(), FtpWebResponse)
            ftpResponse.Close()
            Return True
        Catch e As WebException
            Dim ftpResponse As FtpWebResponse = DirectCast(e.Response, FtpWebResponse)

            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & e.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, e, "", "")
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reloads the details and grid, keeping the old grid's last row as LoadPageContent describes.
    ''' </summary>
    Protected Sub btnreload_cl_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnreload_cl.ServerClick
        LoadPageContent()
    End Sub
    ''' <summary>
    ''' Reloads using the hdn_opstatus filter.
    ''' </summary>
    Protected Sub btnreload_opstatus_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnreload_opstatus.ServerClick
        LoadPageContent_opstatus()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from its own posted rows. Rows with a non-blank IQC_SLNO are kept and
    ''' renumbered from 1, so kept rows 1, 3 and 4 become 1, 2 and 3. Other rows are dropped.
    ''' </summary>
    Protected Sub btngrdreload_cl_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btngrdreload_cl.ServerClick
        Dim dtImageNList As New DataTable
        Dim drNew As DataRow
        Dim slno As Integer = 1
        Dim iCount As Integer = 0
        Try
            dtImageNList.Columns.Add("SlNo")
            dtImageNList.Columns.Add("sfpath")
            dtImageNList.Columns.Add("sfilepath")
            dtImageNList.Columns.Add("IQC_SLNO")
            dtImageNList.Columns.Add("IDN_SEQUENCE")

            For iCount = 0 To gridclaimfile_list.Rows.Count - 1
                'Update New Row

                If CType(gridclaimfile_list.Rows(iCount).FindControl("hidIqcSlno_cl"), HtmlInputHidden).Value <> "" Then
                    drNew = dtImageNList.NewRow
                    drNew.Item("SlNo") = slno
                    drNew.Item("sfpath") = CType(gridclaimfile_list.Rows(iCount).FindControl("txt_cl_filename"), HtmlInputText).Value
                    drNew.Item("sfilepath") = CType(gridclaimfile_list.Rows(iCount).FindControl("hid_cl_filepath"), HtmlInputHidden).Value
                    drNew.Item("IQC_SLNO") = CType(gridclaimfile_list.Rows(iCount).FindControl("hidIqcSlno_cl"), HtmlInputHidden).Value
                    drNew.Item("IDN_SEQUENCE") = CType(gridclaimfile_list.Rows(iCount).FindControl("hidseq_cl"), HtmlInputHidden).Value
                    drNew.EndEdit()
                    dtImageNList.Rows.Add(drNew)
                    slno = slno + 1
                ElseIf CType(gridclaimfile_list.Rows(iCount).FindControl("hidseq_cl"), HtmlInputHidden).Value = "" Then
                    'file uploaded on the page: it no longer goes with the send or query
                    Dim removed As String = CType(gridclaimfile_list.Rows(iCount).FindControl("txt_cl_filename"), HtmlInputText).Value
                    ' Removes only the first occurrence of the name plus tilde, so "a.pdf~b.pdf~"
                    ' with a.pdf removed becomes "b.pdf~". Pathforsent is cleared when it ends
                    ' with that name, so SaveButton_Click no longer attaches the file. Dropped
                    ' rows with a non-empty sequence leave both keys untouched.
                    Me.ViewState("items") = Replace(Me.ViewState("items"), removed + "~", "", 1, 1)
                    If Me.ViewState("Pathforsent") <> Nothing AndAlso Me.ViewState("Pathforsent").EndsWith(removed) Then Me.ViewState("Pathforsent") = Nothing
                End If
            Next

            gridclaimfile_list.DataSource = dtImageNList
            gridclaimfile_list.DataBind()
        Catch ex As Exception
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Creates folder_name under ftpPath with an FTP MKD request. Every path returns True: errors
    ''' are logged or ignored rather than reported, including a folder that already exists.
    ''' FileUpload therefore always goes on to the upload.
    ''' </summary>
    Private Function FolderCreate(folder_name As String, userName As String, pass As String, ftpPath As String, patientfolder As String) As Boolean
        Try
            Dim ftpRequest As FtpWebRequest = DirectCast(WebRequest.Create(ftpPath + "/" + folder_name), FtpWebRequest)
            ftpRequest.Credentials = New NetworkCredential(userName, pass)
            ftpRequest.Method = WebRequestMethods.Ftp.MakeDirectory
            ftpRequest.KeepAlive = False
            Dim ftpResponse As FtpWebResponse = DirectCast(ftpRequest.GetResponse(), FtpWebResponse)
            ftpResponse.Close()
        Catch ex As WebException
            Dim ftpResponse As FtpWebResponse = DirectCast(ex.Response, FtpWebResponse)
            ftpResponse.Close()
            ' Status ActionNotTakenFileUnavailable (550) covers both a missing parent path and a
            ' folder that already exists. The description text tells them apart, and any other
            ' description is treated as the folder already being there.
            If ftpResponse.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then

                If InStr(ftpResponse.StatusDescription, "The system cannot find the path specified") > 0 Then
                    ' A missing path first creates patientfolder, giving it its own parent, then
                    ' retries the target once. Parent example: "PatientDocs/123/" trims to
                    ' "PatientDocs/123", the last slash is at index 11, so the parent is
                    ' "PatientDocs/". For "PatientDocs/" the parent is "".
                    If FolderCreate(patientfolder, userName, pass, ftpPath, patientfolder.Substring(0, patientfolder.TrimEnd("/"c).LastIndexOf("/") + 1)) Then
                        If FolderCreate(folder_name, userName, pass, ftpPath, patientfolder) Then
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End If
            ftpResponse.Close()
            Dim GenFun = New GenFunction()
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
        Return True
    End Function

    'patient data 

    Public Sub QueryLog(Optional ByVal Type As String = "")
        ' Renders the query and reply history for ReqNo into divDetails as a table, with asks on
        ' the left and replies on the right. It also fills the query boxes from the last entry.
        ' The image base is read before the Try, so a null web path throws to the caller, where
        ' Page_Load logs it.
        Dim GenFun As New GenFunction
        Dim objPreAppBll As New Cylaza.Mediware.CAS.Domain.InsuranceBLL
        Dim image As String
        Dim splitimage As String()
        Dim imagecount As Integer
        Dim pathforimage As String
        Dim objWeblinkBll As New Cylaza.Mediware.CAS.Domain.InsuranceBLL
        Dim Claimdetailimage As String
        Dim ClaimdetailImages As String()
        Dim ClaimdetailimageCount As Integer
        Dim Content1 As String

        Dim dtWeblink_pathforimage As DataTable = objWeblinkBll.Getweblink

        If IsDBNull(dtWeblink_pathforimage.Rows(0).Item(0)) Then
            Throw New Exception("Field HOC_WEB_IMAGEPATH in hospital table is empty")
        Else
            Dim patientappendimage As String = dtWeblink_pathforimage.Rows(0).Item(0).ToString
            Dim PatientfolderNAme As String = ConfigurationManager.AppSettings("PatientFileFolder")
            If (IsNothing(PatientfolderNAme)) Then
                PatientfolderNAme = "PatientDocs/"
            Else
                If (String.IsNullOrEmpty(PatientfolderNAme)) Then
                    PatientfolderNAme = ""
                Else
                    PatientfolderNAme = PatientfolderNAme + "/"
                End If
            End If

            ' Attachment links are built from this base, e.g. base B and patient 123 give
            ' B/PatientDocs/123/PreApprovalRequest/ followed by the file name.
            pathforimage = patientappendimage + "/" + PatientfolderNAme + Request.QueryString("Pt_No").ToString + "/PreApprovalRequest/"
        End If
        Try
            Dim dtInsData As DataTable = objPreAppBll.GetQueryData(Request.QueryString("ReqNo").ToString, "P", "")
            If Not IsNothing(dtInsData) AndAlso dtInsData.Rows.Count > 0 Then
                Content1 = "<table id='tblIssItem' class='mdl_rigt_cntnt_table CommonTable' style='width:100%;height:auto;colour:black; border:none;padding:7px;'>"
                Dim qdatedisplay As Object = IIf(IsDBNull(dtInsData.Rows(0)("QDATE")), "", dtInsData.Rows(0)("QDATE"))
                For i As Integer = 0 To dtInsData.Rows.Count - 1
                    ' Only TYPE ASK, REP and EXTSUBMIT rows are drawn. Other types add nothing to
                    ' the table but still count for the last-row logic below.
                    If dtInsData.Rows(i)("TYPE") = "ASK" Then
                        Content1 += "<tr>"
                        Content1 += "<td align='left' style='padding:3px;align=left;white-space:pre-line;width: 100px; max-width: 100px;word-break: break-word; overflow: hidden; text-overflow: ellipsis;' >"
                        Content1 += "<div class='UserType' title='Insurance' style='background:yellow;color:black; !important'>I</div>"
                        If dtInsData.Rows(i)("IQC_QUERYTYPE") <> "I" Then
                            Content1 += "<img class='UserType' title='External Query' style='width: 15px;' src='../img/Priority03.png' tooltip='External Query'>"
                        End If
                        ' User names and query text are HTML-encoded before insertion. Times use
                        ' dd/MM/yyyy with a 12-hour clock.
                        Content1 &= "<i><strong>&nbsp;&nbsp;" & Server.HtmlEncode(dtInsData.Rows(i)("USC_NAME").ToString()) & "&nbsp;Asked > " & IIf(IsDBNull(dtInsData.Rows(i)("QDATETIME")), "", Format(dtInsData.Rows(i)("QDATETIME"), "dd/MM/yyyy hh:mm:ss tt")) & "</strong></i><br>"

                        Content1 &= "<div class='Query' title='" & Server.HtmlEncode(dtInsData.Rows(i)("USC_NAME").ToString()) & "&nbsp;Asked :&nbsp;" & Server.HtmlEncode(dtInsData.Rows(i)("QUERY").ToString()) & "' >"
                        Content1 &= Server.HtmlEncode(dtInsData.Rows(i)("QUERY").ToString())
                        If Not IsDBNull(dtInsData.Rows(i)("FILEPATH")) Then
                            image = dtInsData.Rows(i)("FILEPATH")
                            ' FILEPATH may hold several names separated by commas, and each gets
                            ' its own attach-icon link. Split returns at least one element, so the
                            ' count test always passes.
                            splitimage = image.Split(",")
                            imagecount = splitimage.Length
                            If imagecount > 0 Then
                                For j As Integer = 0 To imagecount - 1
                                    Content1 = Content1 & "<a target='_blank' href='" & Server.HtmlEncode(pathforimage & "/" & splitimage(j)) & "'><img title='FileAttached' src='../img/Attach.png' style='width:16px;' >"
                                Next
                            End If
                        End If

                        Content1 += "</div>"
                        Content1 += "</td>"
                        Content1 += "</tr>"

                    ElseIf dtInsData.Rows(i)("TYPE") = "REP" Then

                        Content1 += "<tr>"
                        Content1 += "<td align='right' style='padding:3px;align=left;white-space:pre-line;width: 100px; max-width: 100px;word-break: break-word; overflow: hidden; text-overflow: ellipsis;' >"
                        Content1 &= "<i><strong> " & IIf(IsDBNull(dtInsData.Rows(i)("QDATETIME")), "", Format(dtInsData.Rows(i)("QDATETIME"), "dd/MM/yyyy hh:mm:ss tt")) & " < " & Server.HtmlEncode(dtInsData.Rows(i)("USC_NAME").ToString()) & "&nbsp;Replied </strong></i>"
                        If dtInsData.Rows(i)("IQC_QUERYASKTO") = "D" Then
                            Content1 += "<div class='RUserType' title='Doctor' style='background:red  !important'>D</div>"

                        ElseIf dtInsData.Rows(i)("IQC_QUERYASKTO") = "N" Then
                            Content1 += "<div class='RUserType' title='Nurse' style='background:green !important'>N</div>"

                        Else
                            Content1 += "<div class='RUserType' title='Insurance' style='background:yellow;color:black; !important'>I</div>"

                        End If
                        If dtInsData.Rows(i)("IQC_QUERYTYPE") <> "I" Then
                            Content1 += "<img class='RUserType' title='External Query' style='width: 15px;' src='../img/Priority03.png' tooltip='External Query'>"
                        End If

                        Content1 &= "<br><div class='RQuery' title='" & Server.HtmlEncode(dtInsData.Rows(i)("USC_NAME").ToString()) & "&nbsp;Replied :&nbsp;" & Server.HtmlEncode(dtInsData.Rows(i)("QUERY").ToString()) & "' >"
                        Content1 &= Server.HtmlEncode(dtInsData.Rows(i)("QUERY").ToString())
                        If Not IsDBNull(dtInsData.Rows(i)("FILEPATH")) Then
                            Claimdetailimage = dtInsData.Rows(i)("FILEPATH")
                            ClaimdetailImages = Claimdetailimage.Split(",")
                            ClaimdetailimageCount = ClaimdetailImages.Length

                            If ClaimdetailimageCount > 0 Then
                                For j As Integer = 0 To ClaimdetailimageCount - 1

                                    Content1 = Content1 & "<a target='_blank' href='" & Server.HtmlEncode(pathforimage & "/" & ClaimdetailImages(j)) & "'><img title='FileAttached' src='../img/Attach.png' style='width:16px;' >"
                                Next
                            End If
                        End If
                        Content1 += "</div>"
                        Content1 += "</td>"

                        Content1 += "</tr>"

                    ElseIf dtInsData.Rows(i)("TYPE") = "EXTSUBMIT" Then
                        Content1 += "<tr>"
                        Content1 += "<td align='left' style='padding:3px;align=left;white-space:pre-line;width: 100px; max-width: 100px;word-break: break-word; overflow: hidden; text-overflow: ellipsis;' >"
                        If dtInsData.Rows(i)("IQC_QUERYTYPE") = "E" Then
                            Content1 += "<span class='UserType' tooltip='External Query Submitted' style='background:#4D73FC !important'>Submitted</span>"
                        End If
                        ' EXTSUBMIT shows only the time. Its FILEPATH is one name joined to
                        ' pathforimage without an added separator.
                        Content1 &= "<div><i><strong>" & IIf(IsDBNull(dtInsData.Rows(i)("QDATETIME")), "", Format(dtInsData.Rows(i)("QDATETIME"), "hh:mm:ss tt")) & "</strong></i></div>"
                        Content1 &= "<div class='Query' title='" & Server.HtmlEncode(dtInsData.Rows(i)("USC_NAME").ToString()) & "&nbsp;Asked :&nbsp;" & Server.HtmlEncode(dtInsData.Rows(i)("QUERY").ToString()) & "' >"
                        Content1 &= Server.HtmlEncode(dtInsData.Rows(i)("QUERY").ToString())

                        If Not IsDBNull(dtInsData.Rows(i)("FILEPATH")) Then
                            Content1 &= "<a target='_blank' href='" & Server.HtmlEncode(pathforimage & dtInsData.Rows(i)("FILEPATH").ToString()) & "'><img title='FileAttached' src='../img/Attach.png' style='width:16px;' >"
                        End If

                        Content1 += "</div>"
                        Content1 += "</td>"
                        Content1 += "</tr>"
                    End If

                    ' The last entry sets the edit boxes. A final ASK fills the asked box and
                    ' clears the reply. A final REP fills the reply and takes the asked text from
                    ' the entry before it.
                    If i = dtInsData.Rows.Count - 1 Then

                        If dtInsData.Rows(i)("TYPE") = "ASK" Then
                            txt_queryasked.Value = IIf(IsDBNull(dtInsData.Rows(i)("QUERY")), "", dtInsData.Rows(i)("QUERY"))
                            txt_queryreplied.Value = ""
                        ElseIf dtInsData.Rows(i)("TYPE") = "REP" Then
                            txt_queryasked.Value = IIf(IsDBNull(dtInsData.Rows(i - 1)("QUERY")), "", dtInsData.Rows(i - 1)("QUERY"))
                            txt_queryreplied.Value = IIf(IsDBNull(dtInsData.Rows(i)("QUERY")), "", dtInsData.Rows(i)("QUERY"))
                        End If

                        ' qryAskTo follows the last entry's addressee only when that value is not
                        ' null. Otherwise it keeps what LoadPageContent or the post left.
                        If Not IsDBNull(dtInsData.Rows(i)("IQC_QUERYASKTO")) Then
                            qryAskTo.Value = IIf(IsDBNull(dtInsData.Rows(i)("IQC_QUERYASKTO")), "", dtInsData.Rows(i)("IQC_QUERYASKTO"))
                        End If
                    End If
                Next
                ' A legend row for the badges and icon is appended once after all entries.
                Content1 += "<tr><td colspan='1' align='left'>"
                Content1 += "<img class='UserType' title='External Query' style='width: 15px;' src='../img/Priority03.png' tooltip='External Query'><span class='UserTypeText' >Ext. Query</span>"
                Content1 += "<span class='UserType' title='Insurance' style='background:yellow;color:black; !important'>I</span><span class='UserTypeText' >Insurance</span>"
                Content1 += "<span class='UserType' title='Doctor' style='background:red !important'>D</span><span class='UserTypeText' >Doctor</span>"
                Content1 += "<span class='UserType' title='Nurse' style='background:green !important'>N</span><span class='UserTypeText' >Nurse</span>"
                Content1 += "</td></tr></table>"
                ' btnQueries is enabled only when there is history to show.
                btnQueries.Disabled = False
            Else
                Content1 = ""
                btnQueries.Disabled = True
            End If
            divDetails.InnerHtml = Content1
        Catch ex As Exception
            GenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
