' Stand-ins for the three servers BlueDolphin2 talks to, which cannot be had here:
' - the licence server on 127.0.0.1:8815 (App.config's CommanderLicenseUrl). It answers every
'   request with NDATA: it always refuses, stores nothing and grants nothing.
' - the race-data server on port 8816, used by the program as its HTTP proxy: it serves
'   http://<any host>/kyotei/... from the data folder by path, 404 when a file is absent.
' - the mail server smtp.support-desk.example:587 (an /etc/hosts line points the name at 127.0.0.1).
'   It offers STARTTLS with its own certificate (smtp.support-desk.example.crt/.pfx beside this file),
'   takes any AUTH LOGIN or PLAIN, and writes each message as the client sent it to a .eml file.
' Start: mono StandIn.exe [data folder] [mail folder] (defaults: the stubs/data folder beside this
' project, and the folder mail beside the data folder).
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Public Class StandInServer
    Implements IDisposable

    Public Const LICENSE_PORT As Integer = 8815
    Public Const DATA_PORT As Integer = 8816
    Public Const MAIL_PORT As Integer = 587

    Private ReadOnly dataDir As String
    Private certificate As X509Certificate2
    Private mailCount As Integer
    Private ReadOnly listeners As New List(Of TcpListener)

    Private Sub New(ByVal pDataDir As String)
        dataDir = Path.GetFullPath(pDataDir)
    End Sub

    ''' <summary>
    ''' Starts the servers on the loopback address: the licence server on pLicensePort unless it is 0,
    ''' the data server on pDataPort (0: any free port, see DataPort), the mail server on pMailPort
    ''' unless it is 0, writing to pMailDir (default: mail beside the data folder). Throws when a port
    ''' is taken.
    ''' </summary>
    Public Shared Function Start(ByVal pDataDir As String, Optional ByVal pLicensePort As Integer = LICENSE_PORT, Optional ByVal pDataPort As Integer = DATA_PORT, Optional ByVal pMailPort As Integer = MAIL_PORT, Optional ByVal pMailDir As String = Nothing) As StandInServer
        Dim server As New StandInServer(pDataDir)
        If pLicensePort <> 0 Then server.Listen(pLicensePort, Sub(c) server.Serve(c, AddressOf server.AnswerLicense))
        server.DataPort = server.Listen(pDataPort, Sub(c) server.Serve(c, AddressOf server.AnswerData))
        server.MailDir = Path.GetFullPath(If(pMailDir, Path.Combine(server.dataDir, "..", "mail")))
        Directory.CreateDirectory(server.MailDir)
        If pMailPort <> 0 Then
            Using pfx As Stream = GetType(StandInServer).Assembly.GetManifestResourceStream("smtp.support-desk.example.pfx"), bytes As New MemoryStream()
                pfx.CopyTo(bytes)
                server.certificate = New X509Certificate2(bytes.ToArray(), "")
            End Using
            server.Listen(pMailPort, AddressOf server.ServeMail)
        End If
        Return server
    End Function

    Public Property DataPort As Integer

    ''' <summary>The folder the mail server writes its .eml files to.</summary>
    Public Property MailDir As String

    Private Function Listen(ByVal port As Integer, ByVal serveClient As Action(Of TcpClient)) As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        listeners.Add(listener)
        Dim loopThread As New Thread(Sub() AcceptLoop(listener, serveClient)) With {.IsBackground = True}
        loopThread.Start()
        Return CType(listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Private Sub AcceptLoop(ByVal listener As TcpListener, ByVal serveClient As Action(Of TcpClient))
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Return
            End Try
            ThreadPool.QueueUserWorkItem(Sub() serveClient(client))
        Loop
    End Sub

    ''' <summary>Reads one request (line, headers, body) and writes the answer; null means 404.</summary>
    Private Sub Serve(ByVal client As TcpClient, ByVal answer As Func(Of String, String, Byte()))
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                stream.ReadTimeout = 10000
                Dim requestLine As String = ReadLine(stream)
                Dim contentLength As Integer = 0
                Do
                    Dim header As String = ReadLine(stream)
                    If header = "" Then Exit Do
                    If header.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then
                        contentLength = CInt(header.Substring(15).Trim())
                    End If
                Loop
                For i As Integer = 1 To contentLength
                    If stream.ReadByte() < 0 Then Exit For
                Next
                Dim parts() As String = requestLine.Split(" "c)
                Dim body As Byte() = If(parts.Length >= 2, answer(parts(0), parts(1)), Nothing)
                Dim status As String = If(body Is Nothing, "404 Not Found", "200 OK")
                If body Is Nothing Then body = Encoding.UTF8.GetBytes("not found")
                Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf &
                    "Content-Type: text/plain; charset=utf-8" & vbCrLf &
                    "Content-Length: " & body.Length & vbCrLf &
                    "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(body, 0, body.Length)
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("StandIn: " & ex.Message)
        End Try
    End Sub

    Private Shared Function ReadLine(ByVal stream As Stream) As String
        Dim bytes As Byte() = ReadLineBytes(stream)
        Return If(bytes Is Nothing, Nothing, Encoding.ASCII.GetString(bytes))
    End Function

    ''' <summary>One line without its CR LF; Nothing when the stream ends first.</summary>
    Private Shared Function ReadLineBytes(ByVal stream As Stream) As Byte()
        Dim bytes As New List(Of Byte)
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Return If(bytes.Count = 0, Nothing, bytes.ToArray())
            If b = 10 Then Exit Do
            If b <> 13 Then bytes.Add(CByte(b))
        Loop
        Return bytes.ToArray()
    End Function

    ''' <summary>One SMTP session: EHLO, STARTTLS, AUTH, MAIL, RCPT, DATA (written to a .eml file), QUIT.</summary>
    Private Sub ServeMail(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As Stream = client.GetStream()
                stream.ReadTimeout = 30000
                Dim reply = Sub(text As String)
                                Dim bytes As Byte() = Encoding.ASCII.GetBytes(text & vbCrLf)
                                stream.Write(bytes, 0, bytes.Length)
                                stream.Flush()
                            End Sub
                reply("220 smtp.support-desk.example ESMTP stand-in")
                Do
                    Dim line As String = ReadLine(stream)
                    If line Is Nothing Then Exit Do
                    Dim words() As String = line.Split(" "c)
                    Select Case words(0).ToUpperInvariant()
                        Case "EHLO", "HELO"
                            reply("250-smtp.support-desk.example" & If(TypeOf stream Is SslStream, "", vbCrLf & "250-STARTTLS") & vbCrLf & "250 AUTH LOGIN PLAIN")
                        Case "STARTTLS"
                            reply("220 Ready to start TLS")
                            Dim tls As New SslStream(stream)
                            tls.AuthenticateAsServer(certificate)
                            stream = tls
                        Case "AUTH"
                            ' Any account is taken: the answers are read and not checked.
                            If words.Length < 3 Then
                                If words(1).ToUpperInvariant() = "LOGIN" Then
                                    reply("334 VXNlcm5hbWU6")
                                    ReadLine(stream)
                                    reply("334 UGFzc3dvcmQ6")
                                Else
                                    reply("334 ")
                                End If
                                ReadLine(stream)
                            ElseIf words(1).ToUpperInvariant() = "LOGIN" Then
                                reply("334 UGFzc3dvcmQ6")
                                ReadLine(stream)
                            End If
                            reply("235 2.7.0 Authentication successful")
                        Case "MAIL", "RCPT", "RSET", "NOOP"
                            reply("250 OK")
                        Case "DATA"
                            reply("354 End data with <CR><LF>.<CR><LF>")
                            Dim message As New MemoryStream()
                            Do
                                Dim data As Byte() = ReadLineBytes(stream)
                                If data Is Nothing OrElse (data.Length = 1 AndAlso data(0) = AscW("."c)) Then Exit Do
                                ' A line the client began with a dot was sent with one more.
                                Dim skip As Integer = If(data.Length > 1 AndAlso data(0) = AscW("."c), 1, 0)
                                message.Write(data, skip, data.Length - skip)
                                message.Write({13, 10}, 0, 2)
                            Loop
                            File.WriteAllBytes(Path.Combine(MailDir, Now.ToString("yyyyMMdd-HHmmss-") & Interlocked.Increment(mailCount) & ".eml"), message.ToArray())
                            reply("250 OK queued")
                        Case "QUIT"
                            reply("221 Bye")
                            Exit Do
                        Case Else
                            reply("502 Command not implemented")
                    End Select
                Loop
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("StandIn mail: " & ex.Message)
        End Try
    End Sub

    Private Function AnswerLicense(ByVal method As String, ByVal target As String) As Byte()
        Return Encoding.UTF8.GetBytes("NDATA")
    End Function

    ''' <summary>The file under the data folder named by the request's path, or null.</summary>
    Private Function AnswerData(ByVal method As String, ByVal target As String) As Byte()
        Dim uri As Uri = Nothing
        If Not Uri.TryCreate(target, UriKind.Absolute, uri) AndAlso Not Uri.TryCreate(New Uri("http://localhost/"), target, uri) Then Return Nothing
        Dim file As String = Path.GetFullPath(Path.Combine(dataDir, Uri.UnescapeDataString(uri.AbsolutePath).TrimStart("/"c)))
        If Not file.StartsWith(dataDir & Path.DirectorySeparatorChar) OrElse Not IO.File.Exists(file) Then Return Nothing
        Return IO.File.ReadAllBytes(file)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each listener As TcpListener In listeners
            listener.Stop()
        Next
    End Sub

End Class

Module StandIn

    Sub Main(ByVal args() As String)
        Dim dataDir As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "data"))
        Dim server As StandInServer = StandInServer.Start(dataDir, pMailDir:=If(args.Length > 1, args(1), Nothing))
        Console.WriteLine("StandIn: licence server on 127.0.0.1:" & StandInServer.LICENSE_PORT & " (always NDATA), data server on 127.0.0.1:" & StandInServer.DATA_PORT & " serving " & Path.GetFullPath(dataDir) &
                          ", mail server on 127.0.0.1:" & StandInServer.MAIL_PORT & " writing to " & server.MailDir)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
