' Stand-ins for the two servers BlueDolphin2 talks to, which cannot be had here:
' - the licence server on 127.0.0.1:8815 (App.config's CommanderLicenseUrl). It answers every
'   request with NDATA: it always refuses, stores nothing and grants nothing.
' - the race-data server on port 8816, used by the program as its HTTP proxy: it serves
'   http://<any host>/kyotei/... from the data folder by path, 404 when a file is absent.
' Start: mono StandIn.exe [data folder] (default: the stubs/data folder beside this project).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class StandInServer
    Implements IDisposable

    Public Const LICENSE_PORT As Integer = 8815
    Public Const DATA_PORT As Integer = 8816

    Private ReadOnly dataDir As String
    Private ReadOnly listeners As New List(Of TcpListener)

    Private Sub New(ByVal pDataDir As String)
        dataDir = Path.GetFullPath(pDataDir)
    End Sub

    ''' <summary>
    ''' Starts the servers on the loopback address: the licence server on pLicensePort unless it is 0,
    ''' the data server on pDataPort (0: any free port, see DataPort). Throws when a port is taken.
    ''' </summary>
    Public Shared Function Start(ByVal pDataDir As String, Optional ByVal pLicensePort As Integer = LICENSE_PORT, Optional ByVal pDataPort As Integer = DATA_PORT) As StandInServer
        Dim server As New StandInServer(pDataDir)
        If pLicensePort <> 0 Then server.Listen(pLicensePort, AddressOf server.AnswerLicense)
        server.DataPort = server.Listen(pDataPort, AddressOf server.AnswerData)
        Return server
    End Function

    Public Property DataPort As Integer

    Private Function Listen(ByVal port As Integer, ByVal answer As Func(Of String, String, Byte())) As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        listeners.Add(listener)
        Dim loopThread As New Thread(Sub() AcceptLoop(listener, answer)) With {.IsBackground = True}
        loopThread.Start()
        Return CType(listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Private Sub AcceptLoop(ByVal listener As TcpListener, ByVal answer As Func(Of String, String, Byte()))
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Return
            End Try
            ThreadPool.QueueUserWorkItem(Sub() Serve(client, answer))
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
        Dim bytes As New List(Of Byte)
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 OrElse b = 10 Then Exit Do
            If b <> 13 Then bytes.Add(CByte(b))
        Loop
        Return Encoding.ASCII.GetString(bytes.ToArray())
    End Function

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
        StandInServer.Start(dataDir)
        Console.WriteLine("StandIn: licence server on 127.0.0.1:" & StandInServer.LICENSE_PORT & " (always NDATA), data server on 127.0.0.1:" & StandInServer.DATA_PORT & " serving " & Path.GetFullPath(dataDir))
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
