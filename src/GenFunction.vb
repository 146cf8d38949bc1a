''' <summary>Functions that the hospital system's pages share: the sign-in check and the error log.</summary>
Public Class GenFunction

    ''' <summary>
    ''' Sends a visitor whose session holds no UserCode to the hospital system's sign-in page,
    ''' with the way back to the page asked for, and ends the request there.
    ''' </summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("UserCode") Is Nothing OrElse context.Session("UserCode").ToString() = "" Then
            context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
        End If
    End Sub

    ''' <summary>Appends the time, the message and the exception to the site's log file, ~/App_Data/Error.log.</summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal moduleCode As String, ByVal remarks As String)
        If TypeOf ex Is Threading.ThreadAbortException Then Exit Sub
        Dim entry As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & " " & moduleCode & " " & remarks & Environment.NewLine & If(ex Is Nothing, "", ex.ToString() & Environment.NewLine)
        SyncLock GetType(GenFunction)
            IO.File.AppendAllText(HttpRuntime.AppDomainAppPath & "App_Data/Error.log", entry)
        End SyncLock
    End Sub

End Class
