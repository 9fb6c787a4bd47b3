Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading

' One test at a time: the program keeps its state in module fields, the registry and one database.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The test machine: HOME (registry, database, logs) is a folder of its own (test.runsettings), and
''' the stand-ins of stubs/StandIn serve a copy of stubs/data that a test may change.
''' </summary>
Public Module TestEnv

    Private server As StandInServer
    Private _dataDir As String

    ''' <summary>The copy of stubs/data/kyotei's parent that the data stand-in serves.</summary>
    Public ReadOnly Property DataDir As String
        Get
            Init()
            Return _dataDir
        End Get
    End Property

    Public ReadOnly Property RepoDir As String
        Get
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            While Not Directory.Exists(Path.Combine(dir, "stubs", "data"))
                dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
            End While
            Return dir
        End Get
    End Property

    Public Sub Init()
        If _dataDir IsNot Nothing Then Return
        _dataDir = Path.Combine(Path.GetTempPath(), "bluedolphin2-tests-data-" & Process.GetCurrentProcess().Id)
        If Directory.Exists(_dataDir) Then Directory.Delete(_dataDir, True)
        CopyDir(Path.Combine(RepoDir, "stubs", "data"), _dataDir)
        ' The data server takes a free port, so test runs side by side do not meet. The licence server
        ' must be on 8815 and the mail server on 587; when another stand-in holds them, that one answers
        ' the same NDATA, and the mails land in its folder, not in this run's.
        Try
            server = StandInServer.Start(_dataDir, pMailDir:=_dataDir & "-mail")
        Catch ex As Sockets.SocketException
            server = StandInServer.Start(_dataDir, 0, 0, 0, _dataDir & "-mail")
        End Try
        ' As the README's start sets http_proxy: the data server answers for the data host.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & server.DataPort, True)
    End Sub

    Private Sub CopyDir(ByVal src As String, ByVal dst As String)
        Directory.CreateDirectory(dst)
        For Each f As String In Directory.GetFiles(src)
            File.Copy(f, Path.Combine(dst, Path.GetFileName(f)))
        Next
        For Each d As String In Directory.GetDirectories(src)
            CopyDir(d, Path.Combine(dst, Path.GetFileName(d)))
        Next
    End Sub

    ''' <summary>The mails the mail stand-in received, each with its text decoded.</summary>
    Public Function Mails() As List(Of String)
        Init()
        Return Directory.GetFiles(server.MailDir, "*.eml").Select(
            Function(f)
                Dim parts() As String = File.ReadAllText(f).Split({vbCrLf & vbCrLf}, 2, StringSplitOptions.None)
                If Not parts(0).Contains("Content-Transfer-Encoding: base64") Then Return parts(0) & vbCrLf & vbCrLf & parts(1)
                Return parts(0) & vbCrLf & vbCrLf & System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(parts(1)))
            End Function).ToList()
    End Function

    ''' <summary>Drops the registry values, database, logs and mails that earlier tests left.</summary>
    Public Sub ResetUserData()
        Init()
        Dim appDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "BlueDolphin2")
        ' A download that an earlier test started may still be writing its log line or settings.
        For attempt As Integer = 1 To 20
            Try
                Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\OOT\BlueDolphin2", False)
                If Directory.Exists(appDir) Then Directory.Delete(appDir, True)
                For Each mail As String In Directory.GetFiles(server.MailDir)
                    File.Delete(mail)
                Next
                Exit For
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is InvalidOperationException
                Thread.Sleep(100)
            End Try
        Next
        BlueDolphin2.AppProgramAdmin.AutoRunningFlg = "0"
    End Sub

End Module

''' <summary>
''' Runs test code on one UI thread with a message loop, as the program runs. Modal windows that the
''' code opens are passed to the handlers given to OnDialog; a message box is recorded in Messages
''' and answered with the next of Answers (OK when none is left).
''' </summary>
Public Module Ui

    Private host As Form
    Private watcher As System.Windows.Forms.Timer
    Private ReadOnly handlers As New List(Of Func(Of Form, Boolean))
    Private ReadOnly seen As New HashSet(Of Form)

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)

    Private Sub Start()
        If host IsNot Nothing Then Return
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                host = New Form()
                                Dim h As IntPtr = host.Handle
                                watcher = New System.Windows.Forms.Timer With {.Interval = 100}
                                AddHandler watcher.Tick, AddressOf Watch
                                watcher.Start()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Clears the recorded messages, answers and dialog handlers.</summary>
    Public Sub Reset()
        Start()
        host.Invoke(Sub()
                        Messages.Clear()
                        Answers.Clear()
                        handlers.Clear()
                    End Sub)
    End Sub

    ''' <summary>A handler gets each modal window once; it returns True when it took the window.</summary>
    Public Sub OnDialog(ByVal handler As Func(Of Form, Boolean))
        Start()
        host.Invoke(Sub() handlers.Add(handler))
    End Sub

    Public Sub Run(ByVal action As Action)
        Start()
        Dim failure As Exception = Nothing
        host.Invoke(Sub()
                        Try
                            action()
                        Catch ex As Exception
                            failure = ex
                        End Try
                    End Sub)
        If failure IsNot Nothing Then Throw New TargetInvocationException(failure)
    End Sub

    Public Function Run(Of T)(ByVal func As Func(Of T)) As T
        Dim result As T = Nothing
        Run(Sub() result = func())
        Return result
    End Function

    ''' <summary>Pumps the UI thread until the condition holds or the time runs out.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim limit As DateTime = Now.AddSeconds(seconds)
        Do
            If Run(condition) Then Return True
            Thread.Sleep(50)
        Loop While Now < limit
        Return False
    End Function

    Private Sub Watch(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse seen.Contains(f) Then Continue For
            Dim textField As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If textField IsNot Nothing Then
                seen.Add(f)
                Messages.Add(CStr(textField.GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                Continue For
            End If
            If Not f.Modal Then Continue For
            For Each handler As Func(Of Form, Boolean) In handlers.ToList()
                If handler(f) Then
                    seen.Add(f)
                    Exit For
                End If
            Next
        Next
    End Sub

End Module
