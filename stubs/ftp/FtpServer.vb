' Stand-in for the hospital's FTP file server (a Windows IIS FTP server), not a full FTP server:
' one account, passive mode only, and the commands that the page's uploads send. Like IIS, MKD of a
' folder whose parent is missing answers "550 The system cannot find the path specified.".
' Usage: mono FtpServer.exe PORT ROOT USER PASSWORD   (listens on 127.0.0.1)
Module FtpServer

    Private root As String
    Private userName As String
    Private password As String

    Sub Main(ByVal args() As String)
        root = IO.Path.GetFullPath(args(1))
        userName = args(2)
        password = args(3)
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("FTP stand-in on 127.0.0.1:" & args(0) & ", root " & root)
        Do
            Dim client As Net.Sockets.TcpClient = listener.AcceptTcpClient()
            Dim session As New Threading.Thread(Sub() Serve(client))
            session.IsBackground = True
            session.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As Net.Sockets.TcpClient)
        Using client
            Dim reader As New IO.StreamReader(client.GetStream(), Text.Encoding.ASCII)
            Dim writer As New IO.StreamWriter(client.GetStream(), Text.Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim cwd As String = "/"
            Dim givenUser As String = ""
            Dim signedIn As Boolean = False
            Dim passive As Net.Sockets.TcpListener = Nothing
            writer.WriteLine("220 Microsoft FTP Service")
            Do
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Exit Do
                Dim verb As String = line.Split(" "c)(0).ToUpperInvariant()
                Dim arg As String = If(line.Length > verb.Length, line.Substring(verb.Length + 1), "")
                If Not signedIn AndAlso verb <> "USER" AndAlso verb <> "PASS" AndAlso verb <> "QUIT" Then
                    writer.WriteLine("530 Please login with USER and PASS.")
                    Continue Do
                End If
                Select Case verb
                    Case "USER"
                        givenUser = arg
                        writer.WriteLine("331 Password required")
                    Case "PASS"
                        signedIn = givenUser = userName AndAlso arg = password
                        writer.WriteLine(If(signedIn, "230 User logged in.", "530 User cannot log in."))
                    Case "SYST"
                        writer.WriteLine("215 Windows_NT")
                    Case "PWD"
                        writer.WriteLine("257 """ & cwd & """ is current directory.")
                    Case "CWD"
                        Dim target As String = Resolve(cwd, arg)
                        If IO.Directory.Exists(LocalPath(target)) Then
                            cwd = target
                            writer.WriteLine("250 CWD command successful.")
                        Else
                            writer.WriteLine("550 The system cannot find the file specified.")
                        End If
                    ' The stub answers 200 to TYPE with any argument and ignores it, so every STOR
                    ' is stored byte for byte; a real FTP server converts line endings in ASCII
                    ' mode (TYPE A) and can refuse a type it does not know.
                    Case "TYPE"
                        writer.WriteLine("200 Type set to " & arg & ".")
                    Case "PASV"
                        passive = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                        passive.Start()
                        Dim port As Integer = CType(passive.LocalEndpoint, Net.IPEndPoint).Port
                        writer.WriteLine("227 Entering Passive Mode (127,0,0,1," & (port \ 256) & "," & (port Mod 256) & ").")
                    Case "MKD"
                        Dim folder As String = LocalPath(Resolve(cwd, arg))
                        If IO.Directory.Exists(folder) Then
                            writer.WriteLine("550 Cannot create a file when that file already exists.")
                        ElseIf Not IO.Directory.Exists(IO.Path.GetDirectoryName(folder)) Then
                            writer.WriteLine("550 The system cannot find the path specified.")
                        Else
                            IO.Directory.CreateDirectory(folder)
                            writer.WriteLine("257 """ & Resolve(cwd, arg) & """ directory created.")
                        End If
                    Case "STOR"
                        Dim file As String = LocalPath(Resolve(cwd, arg))
                        If passive Is Nothing Then
                            writer.WriteLine("425 Use PASV first.")
                        ElseIf Not IO.Directory.Exists(IO.Path.GetDirectoryName(file)) Then
                            writer.WriteLine("550 The system cannot find the path specified.")
                        Else
                            writer.WriteLine("125 Data connection already open; Transfer starting.")
                            Using data As Net.Sockets.TcpClient = passive.AcceptTcpClient(), output As IO.FileStream = IO.File.Create(file)
                                data.GetStream().CopyTo(output)
                            End Using
                            writer.WriteLine("226 Transfer complete.")
                        End If
                        If passive IsNot Nothing Then passive.Stop()
                        passive = Nothing
                    Case "QUIT"
                        writer.WriteLine("221 Goodbye.")
                        Exit Do
                    Case Else
                        writer.WriteLine("502 Command not implemented.")
                End Select
            Loop
        End Using
    End Sub

    ''' <summary>The absolute FTP path of arg, taken from the current folder; "." and ".." are folded.</summary>
    Private Function Resolve(ByVal cwd As String, ByVal arg As String) As String
        Dim parts As New List(Of String)
        For Each part As String In ((If(arg.StartsWith("/"), "", cwd) & "/" & arg).Split("/"c))
            If part = ".." Then
                If parts.Count > 0 Then parts.RemoveAt(parts.Count - 1)
            ElseIf part <> "" AndAlso part <> "." Then
                parts.Add(part)
            End If
        Next
        Return "/" & String.Join("/", parts)
    End Function

    Private Function LocalPath(ByVal ftpPath As String) As String
        Return IO.Path.Combine(root, ftpPath.TrimStart("/"c))
    End Function

End Module
