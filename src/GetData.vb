Imports System.Data.SQLite
Imports System.IO
Imports System.Net

''' <summary>
''' Loads the race data from the data server into the database.
''' </summary>
Friend Class GetData

    ''' <summary>Fan-book period of a yyyyMMdd day: "yyyy1" for January to June, "yyyy2" for July to December.</summary>
    Public Function GetKikan(ByVal pKaisaibi As String) As String
        Return Mid(pKaisaibi, 1, 4) & If(CInt(Mid(pKaisaibi, 5, 2)) <= 6, "1", "2")
    End Function

    ''' <summary>The fan-book period before the one of the day.</summary>
    Public Function GetBFKikan(ByVal pKaisaibi As String) As String
        Dim kikan As String = GetKikan(pKaisaibi)
        If kikan.EndsWith("2") Then Return Mid(kikan, 1, 4) & "1"
        Return (CInt(Mid(kikan, 1, 4)) - 1).ToString() & "2"
    End Function

    ''' <summary>
    ''' Loads what the database lacks for the day (the programme, the fan book of GetKikan) and stores
    ''' the venues' home-page addresses ("NN,url" lines) under REG_HP_URL.
    ''' </summary>
    Public Function ConfirmData(ByVal pKaisaibi As String) As Task
        Return Task.Run(Async Function()
                            If CountRows("SELECT COUNT(*) FROM KaisaiInfo WHERE kaisaibi=@key", pKaisaibi) = 0 Then
                                Await BangumiDL(pKaisaibi)
                            End If
                            Dim kikan As String = GetKikan(pKaisaibi)
                            If CountRows("SELECT COUNT(*) FROM FanTecho WHERE kikan=@key", kikan) = 0 Then
                                Await FantechoDL(kikan)
                            End If

                            '開催場ホームページ
                            Dim hp As String = DownloadText(URL_HP_DATA & HP_DAT)
                            If hp IsNot Nothing Then
                                For Each line As String In hp.Split(ControlChars.Lf)
                                    Dim pos As Integer = line.IndexOf(","c)
                                    If pos > 0 Then RegistryCom.SaveCurrentUserRegistry(REG_HP_URL, line.Substring(0, pos).Trim(), line.Substring(pos + 1).Trim())
                                Next
                            End If
                        End Function)
    End Function

    ''' <summary>The day's KaisaiInfo, RaceInfo, ShussoHyo and RaceKekka replace that day's rows.</summary>
    Public Function BangumiDL(ByVal pKaisaibi As String) As Task
        Return Task.Run(Sub()
                            For Each table As String In {"KaisaiInfo", "RaceInfo", "ShussoHyo", "RaceKekka"}
                                Dim tsv As String = DownloadText(URL_KYOTEI_IMP_DATA & "bangumi/" & pKaisaibi & "/" & table & ".tsv")
                                If tsv IsNot Nothing Then ReplaceRows(table, "kaisaibi", pKaisaibi, tsv)
                            Next
                        End Sub)
    End Function

    ''' <summary>The period's fan book replaces its FanTecho rows.</summary>
    Public Function FantechoDL(ByVal pKikan As String) As Task
        Return Task.Run(Sub()
                            Dim tsv As String = DownloadText(URL_KYOTEI_IMP_DATA & "fantecho/" & pKikan & ".tsv")
                            If tsv IsNot Nothing Then ReplaceRows("FanTecho", "kikan", pKikan, tsv)
                        End Sub)
    End Function

    ''' <summary>Applies the day's changed deadlines of live1.dat ("yyyyMMdd,NN,raceNo,HHmm") to RaceInfo.</summary>
    Public Sub UpdateDeadLineTimeShoriStart(ByVal pKaisaibi As String)
        Dim live As String = DownloadText(URL_LIVE_DATA & LIVE1_DAT)
        If live Is Nothing Then Exit Sub
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            For Each line As String In live.Split(ControlChars.Lf)
                Dim f() As String = line.Trim().Split(","c)
                If f.Length >= 4 AndAlso f(0) = pKaisaibi Then
                    Using cmd As New SQLiteCommand("UPDATE RaceInfo SET denwaShimekiri=@denwaShimekiri WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo", cn)
                        cmd.Parameters.AddWithValue("@denwaShimekiri", f(3))
                        cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                        cmd.Parameters.AddWithValue("@kaijyoNo", f(1))
                        cmd.Parameters.AddWithValue("@raceNo", CInt(f(2)))
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            Next
        End Using
    End Sub

    ''' <summary>The text of a data-server file; Nothing, with a log line, when the server has none (404).</summary>
    Private Function DownloadText(ByVal pUrl As String) As String
        Try
            Using wc As New WebClient()
                'ヘッダーの設定
                wc.Headers.Add(WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_VALUE)
                wc.Headers.Add(WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_VALUE)
                Using sr As New StreamReader(wc.OpenRead(pUrl))
                    Return sr.ReadToEnd()
                End Using
            End Using
        Catch ex As WebException When TypeOf ex.Response Is HttpWebResponse AndAlso CType(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.NotFound
            LogCom.LogFileWrite("データがありません：" & pUrl)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' In one transaction, deletes the table's rows where pKeyColumn = pKey and inserts the TSV's rows
    ''' (first line the column names, an empty field NULL).
    ''' </summary>
    Private Sub ReplaceRows(ByVal pTable As String, ByVal pKeyColumn As String, ByVal pKey As String, ByVal pTsv As String)
        Dim lines() As String = pTsv.Replace(vbCr, "").Split(ControlChars.Lf)
        Dim cols() As String = lines(0).Split(ControlChars.Tab)
        Dim sql As String = "INSERT INTO " & pTable & " (" & String.Join(",", cols) & ") VALUES (" &
            String.Join(",", Enumerable.Range(0, cols.Length).Select(Function(i) "@p" & i)) & ")"
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            Using tx As SQLiteTransaction = cn.BeginTransaction()
                Using cmd As New SQLiteCommand("DELETE FROM " & pTable & " WHERE " & pKeyColumn & "=@key", cn, tx)
                    cmd.Parameters.AddWithValue("@key", pKey)
                    cmd.ExecuteNonQuery()
                End Using
                For r As Integer = 1 To lines.Length - 1
                    If lines(r) = "" Then Continue For
                    Dim f() As String = lines(r).Split(ControlChars.Tab)
                    Using cmd As New SQLiteCommand(sql, cn, tx)
                        For i As Integer = 0 To cols.Length - 1
                            cmd.Parameters.AddWithValue("@p" & i, If(i < f.Length AndAlso f(i) <> "", CObj(f(i)), DBNull.Value))
                        Next
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                tx.Commit()
            End Using
        End Using
    End Sub

    Private Function CountRows(ByVal pSql As String, ByVal pKey As String) As Long
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            Using cmd As New SQLiteCommand(pSql, cn)
                cmd.Parameters.AddWithValue("@key", pKey)
                Return CLng(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

End Class
