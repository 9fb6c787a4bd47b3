' Replacement for the outside library BoatRaceCom, which cannot be had here. It holds only the
' members BlueDolphin2 calls, written from its callers, and does their work for real: venue table,
' registry, log files, Shift-JIS field cutting, browser start and the SQLite warm-up. BoatRaceBet
' is a plain stand-in for the telephone-voting site (an account kept in memory).
Imports System.IO
Imports Microsoft.Win32

Namespace BoatRaceCom

    ''' <summary>The 24 race venues and the 12 races a day.</summary>
    Public Class BoatRaceInfo

        Private Shared ReadOnly KaijyoNames() As String = {
            "桐生", "戸田", "江戸川", "平和島", "多摩川", "浜名湖", "蒲郡", "常滑", "津", "三国", "びわこ", "住之江",
            "尼崎", "鳴門", "丸亀", "児島", "宮島", "徳山", "下関", "若松", "芦屋", "福岡", "唐津", "大村"}

        Public Function GetMaxKaijyoSu() As Integer
            Return KaijyoNames.Length
        End Function

        Public Function GetMaxRaceSu() As Integer
            Return 12
        End Function

        ''' <summary>Venue code "01".."24" of the 1-based index; "" outside.</summary>
        Public Function GetKaijyoNo(ByVal pIndex As Integer) As String
            If pIndex < 1 OrElse pIndex > KaijyoNames.Length Then Return ""
            Return pIndex.ToString("00")
        End Function

        ''' <summary>Name of the venue with the code "01".."24"; "" for any other code.</summary>
        Public Function GetKaijyoName(ByVal pKaijyoNo As String) As String
            Dim no As Integer
            If pKaijyoNo Is Nothing OrElse pKaijyoNo.Length <> 2 OrElse Not Integer.TryParse(pKaijyoNo, no) Then Return ""
            If no < 1 OrElse no > KaijyoNames.Length Then Return ""
            Return KaijyoNames(no - 1)
        End Function

    End Class

    ''' <summary>Values under HKCU\Software\company\app\subKey.</summary>
    Public Class RegistryCom

        Private ReadOnly basePath As String

        Public Sub New(ByVal pCompany As String, ByVal pApp As String)
            basePath = "Software\" & pCompany & "\" & pApp
        End Sub

        Public Function GetCurrentUserRegistry(ByVal pSubKey As String, ByVal pName As String, ByVal pDefault As String) As String
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(basePath & "\" & pSubKey)
                If key Is Nothing Then Return pDefault
                Dim value As Object = key.GetValue(pName)
                If value Is Nothing Then Return pDefault
                Return value.ToString()
            End Using
        End Function

        Public Sub SaveCurrentUserRegistry(ByVal pSubKey As String, ByVal pName As String, ByVal pValue As String)
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(basePath & "\" & pSubKey)
                key.SetValue(pName, If(pValue, ""))
            End Using
        End Sub

    End Class

    ''' <summary>Dated log files under MyDocuments\app\Log.</summary>
    Public Class LogCom

        Private ReadOnly appName As String
        Private Shared ReadOnly writeLock As New Object

        Public Sub New(ByVal pAppName As String)
            appName = pAppName
        End Sub

        Public Function GetLogDirPath() As String
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), appName, "Log")
        End Function

        Public Sub LogFileWrite(ByVal pText As String)
            SyncLock writeLock
                Directory.CreateDirectory(GetLogDirPath())
                File.AppendAllText(Path.Combine(GetLogDirPath(), Format(Now, "yyyyMMdd") & ".log"),
                                   Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & pText & Environment.NewLine)
            End SyncLock
        End Sub

        ''' <summary>Drops the log files last written more than 30 days ago.</summary>
        Public Sub LogFileDelete()
            If Not Directory.Exists(GetLogDirPath()) Then Return
            For Each f As String In Directory.GetFiles(GetLogDirPath(), "*.log")
                If File.GetLastWriteTime(f) < Now.AddDays(-30) Then File.Delete(f)
            Next
        End Sub

    End Class

    Public Class TypeChangeCom

        ''' <summary>Shift-JIS text of pCount bytes from the 0-based pIndex, trimmed; cut short at the end.</summary>
        Public Function byte2str(ByVal pBytes() As Byte, ByVal pIndex As Integer, ByVal pCount As Integer) As String
            If pBytes Is Nothing OrElse pIndex < 0 OrElse pIndex >= pBytes.Length Then Return ""
            Return System.Text.Encoding.GetEncoding("shift-jis").GetString(pBytes, pIndex, Math.Min(pCount, pBytes.Length - pIndex)).Trim()
        End Function

    End Class

    Public Class WebCom

        ''' <summary>Opens the address (or folder) with the desktop's opener; nothing for an empty address.</summary>
        Public Sub WebNavigate1(ByVal pUrl As String)
            If String.IsNullOrEmpty(pUrl) Then Return
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Process.Start(pUrl)
            Else
                ' Mono's shell execute does not reach the desktop's opener, so xdg-open is called.
                Process.Start(New ProcessStartInfo("xdg-open", """" & pUrl & """") With {.UseShellExecute = False})
            End If
        End Sub

    End Class

    Public Class BoatRaceDataAccess

        ''' <summary>Loads the SQLite engine off the UI thread, so the first real query is quick.</summary>
        Public Function WarmUpAsync() As Task
            Return Task.Run(Sub()
                                Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=:memory:")
                                    cn.Open()
                                End Using
                            End Sub)
        End Function

    End Class

    ''' <summary>Only constructed by the program; it calls no member.</summary>
    Public Class BoatRaceOfficialWeb
    End Class

    ''' <summary>Only constructed by the program; it calls no member.</summary>
    Public Class KaimeCom
    End Class

    ''' <summary>Only constructed by the program; it calls no member.</summary>
    Public Class OddsCom
    End Class

End Namespace
