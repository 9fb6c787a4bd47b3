Option Explicit On


Imports System.Data.SQLite
Imports System.Threading

Friend Class AutoForm

    ''' <summary>
    ''' The first and last day as yyyyMMdd strings; AutoRun compares and steps through them in that
    ''' format.
    ''' </summary>
    Private _KaisaibiF As String
    Private _KaisaibiT As String

    '停止要求
    Private _StopFlg As Boolean
    ''' <summary>
    ''' cmdStop sets both _StopFlg and _Cancel. _StopFlg ends the day and race loops at their next
    ''' check, and _Cancel cuts short a pending deadline wait.
    ''' </summary>
    Private _Cancel As CancellationTokenSource

    '集計（投票数、投票金額、払戻金額）
    Private _TohyoSu As Integer
    Private _TohyoKingaku As Long
    ''' <summary>
    ''' AddTohyo adds only positive payouts here, so races with no result yet (-1) and losing races
    ''' (0) leave the total unchanged.
    ''' </summary>
    Private _Haraimodoshi As Long

    ''' <summary>
    ''' The range is only stored here; the run starts from Shown, after Load has built the mode
    ''' label.
    ''' </summary>
    Public Sub New(ByVal pKaisaibiF As String, ByVal pKaisaibiT As String)
        MyBase.New()
        InitializeComponent()
        _KaisaibiF = pKaisaibiF
        _KaisaibiT = pKaisaibiT
    End Sub

    Private Sub AutoForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

            ' AutoMode "2" and "3" get their own labels. Any other value, including the
            ' REG_INI_AUTOMODE default "1", shows the single-day test mode. AutoRun reads the same
            ' value again to decide whether to bet.
            Select Case RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoMode", Auto.REG_INI_AUTOMODE)
                Case "2"
                    Me.lblMode.Text = "テストモード（期間）"
                Case "3"
                    Me.lblMode.Text = "実践モード"
                Case Else
                    Me.lblMode.Text = "テストモード（単日）"
            End Select
            ' For example, 20261215 and 20261217 give "2026/12/15 ～ 2026/12/17". SendMail copies
            ' this whole label into the mail body.
            Me.lblMode.Text = Me.lblMode.Text & "　" & FormatKaisaibi(_KaisaibiF) & " ～ " & FormatKaisaibi(_KaisaibiT)

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Starting from Shown rather than Load lets the form appear before the awaited run begins.
    ''' Because this is an Async Sub, exceptions from AutoRun surface only through this Catch.
    ''' </summary>
    Private Async Sub AutoForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            Await AutoRun()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdStop_Click(sender As System.Object, e As System.EventArgs) Handles cmdStop.Click
        Try

            ' After a cancelled wait exits the race loop, the day loop's condition reads this flag
            ' and ends the run as well.
            _StopFlg = True
            Me.cmdStop.Enabled = False
            AddLog("停止します。")
            ' The null test covers a click that arrives before AutoRun has created the token
            ' source.
            If _Cancel IsNot Nothing Then _Cancel.Cancel()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Try

            Me.Close()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub AutoForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' cmdClose is disabled only while AutoRun runs: it is cleared at the start and restored in
        ' the Finally. Its Enabled state therefore serves as the running flag that blocks closing.
        Try

            '運転中は閉じない（停止ボタンで終了してから閉じる）
            If Not Me.cmdClose.Enabled Then e.Cancel = True

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：自動運転（開始日から終了日までの対象レースに投票）
    '----------------------------------------------------------------------------
    Private Async Function AutoRun() As Task

        Dim autoMode As String
        Dim subKey As String
        Dim kenshu As String
        Dim kingaku As Long
        ' Ensures login happens at most once per run, and only before the first real bet.
        Dim loginFlg As Boolean = False

        ' The token source is created before the Try so that cmdStop can cancel from the moment it
        ' is enabled.
        _Cancel = New CancellationTokenSource()
        Me.cmdStop.Enabled = True
        ' Besides greying the button, this makes FormClosing cancel every close attempt until the
        ' Finally re-enables it.
        Me.cmdClose.Enabled = False

        Try
            ' This flag is shared outside the form; the Finally puts it back to "0" whether the
            ' run finishes, stops or throws.
            AutoRunningFlg = "1"

            autoMode = RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoMode", Auto.REG_INI_AUTOMODE)
            ' The plan selection matches AutoConfirmForm, so the run bets the kenshu and amount
            ' that dialog displayed.
            If RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "0") = "1" Then
                subKey = REG_AUTOSET_OSUSUME_SUBKEY
            Else
                subKey = REG_AUTOSET_CUSTOM_SUBKEY
            End If
            kenshu = RegistryCom.GetCurrentUserRegistry(subKey, "Kenshu", "1")
            ' Val followed by CLng turns "300" into 300 and a non-numeric stored amount into 0.
            kingaku = CLng(Val(RegistryCom.GetCurrentUserRegistry(subKey, "Kingaku", "100")))

            AddLog("自動運転を開始します。")

            Dim kaisaibi As String = _KaisaibiF
            ' Comparing yyyyMMdd strings follows date order; if the first day is later than the
            ' last, no day runs at all.
            Do While kaisaibi <= _KaisaibiT AndAlso Not _StopFlg

                AddLog(FormatKaisaibi(kaisaibi) & " のデータを確認しています。")
                ' Awaiting ConfirmData first loads any missing programme and fan book for the day,
                ' so GetRaceList and GetKumiban below read filled tables.
                Await New GetData().ConfirmData(kaisaibi)

                ' Races arrive ordered by deadline, so in 実践モード each wait is for the next deadline
                ' in time.
                Using ds As DataTable = GetRaceList(kaisaibi)
                    For Each row As DataRow In ds.Rows
                        ' Checked for each race, so a stop takes effect between races, not only
                        ' between days.
                        If _StopFlg Then Exit For

                        Dim kaijyoNo As String = row("kaijyoNo")
                        Dim raceNo As Integer = CInt(row("raceNo"))
                        ' Races outside the saved venue and race selection are skipped without a
                        ' log line.
                        If Not IsTargetRace(kaijyoNo, raceNo) Then Continue For

                        Dim raceName As String = BoatRaceInfo.GetKaijyoName(kaijyoNo) & " " & raceNo & "R"
                        ' Each race has its own Try, so a failing race is logged and the loop
                        ' moves on to the next one.
                        Try
                            Dim kumiban As String = GetKumiban(kaisaibi, kaijyoNo, raceNo, kenshu)
                            ' An empty kumiban means fewer entries than the kenshu needs, so the
                            ' race gets neither a bet nor a history row.
                            If kumiban = "" Then
                                AddLog(FormatKaisaibi(kaisaibi) & " " & raceName & "：出走表がないため見送りました。")
                                Continue For
                            End If

                            ' Only mode "3" waits, logs in and bets. The other modes go straight
                            ' to recording the picked kumiban as a history row and a list entry.
                            If autoMode = "3" Then
                                '締切２分前まで待機
                                Dim shimekiri As DateTime = DateTime.ParseExact(kaisaibi & row("denwaShimekiri"), "yyyyMMddHHmm", Nothing)
                                ' The deadline is the day followed by denwaShimekiri, so it must
                                ' be HHmm: 20261215 and 1534 parse to 15:34 that day. Any other
                                ' format throws, and the race is logged and skipped.
                                If Now >= shimekiri Then
                                    AddLog(FormatKaisaibi(kaisaibi) & " " & raceName & "：締切時刻を過ぎたため見送りました。")
                                    Continue For
                                End If
                                ' With a 15:34 deadline at 15:20, the wait is 12 minutes. Within
                                ' the last two minutes the value is zero or negative, and the bet
                                ' goes ahead at once.
                                Dim wait As TimeSpan = shimekiri.AddMinutes(-2) - Now
                                If wait > TimeSpan.Zero Then
                                    AddLog(raceName & "：締切２分前（" & shimekiri.AddMinutes(-2).ToString("HH:mm") & "）まで待機しています。")
                                    Try
                                        ' A cancellation from cmdStop leaves this day's race loop,
                                        ' and _StopFlg then ends the day loop.
                                        Await Task.Delay(wait, _Cancel.Token)
                                    Catch ex As TaskCanceledException
                                        Exit For
                                    End Try
                                End If

                                ' Login happens here, just before the first bet, not at the start
                                ' of the run.
                                If Not loginFlg Then
                                    BoatRaceBet.Login(LoginSetForm.GetLoginValue("KanyushaNo"), LoginSetForm.GetLoginValue("AnshoNo"),
                                                      LoginSetForm.GetLoginValue("NinshoPassword"), LoginSetForm.GetLoginValue("TohyoPassword"))
                                    loginFlg = True
                                End If

                                '自動入金
                                If RegistryCom.GetCurrentUserRegistry(REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinFlg", "0") = "1" AndAlso BoatRaceBet.GetZandaka() < kingaku Then
                                    ' A deposit is made only when the balance is below one race's
                                    ' stake. For example, a balance of 200 with a kingaku of 300
                                    ' deposits the fixed AutoNyukinKingaku, while a balance of 300
                                    ' does not.
                                    Dim nyukin As Long = CLng(Val(RegistryCom.GetCurrentUserRegistry(REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinKingaku", "0")))
                                    BoatRaceBet.Nyukin(nyukin)
                                    AddLog(FormatNumber(nyukin, 0) & " 円を入金しました。")
                                End If

                                BoatRaceBet.Tohyo(kaisaibi, kaijyoNo, raceNo, kenshu, kumiban, kingaku)
                            End If

                            ' The row is written only after Tohyo returns, so a Tohyo exception
                            ' leaves no history row. In the test modes the row records the picked
                            ' kumiban without a bet.
                            SaveTohyoRireki(kaisaibi, kaijyoNo, raceNo, autoMode, kenshu, kumiban, kingaku)
                            AddTohyo(kaisaibi, kaijyoNo, raceNo, kenshu, kumiban, kingaku)

                        Catch ex As Exception
                            AddLog(FormatKaisaibi(kaisaibi) & " " & raceName & "：" & ex.Message)
                            Exception_Shori(ex)
                        End Try
                    Next
                End Using

                ' Stepping through DateTime handles month and year ends, so 20261231 becomes
                ' 20270101.
                kaisaibi = DateTime.ParseExact(kaisaibi, "yyyyMMdd", Nothing).AddDays(1).ToString("yyyyMMdd")
            Loop

            Dim summary As String = "投票数：" & _TohyoSu & "件　投票金額：" & FormatNumber(_TohyoKingaku, 0) & "円　払戻金額：" & FormatNumber(_Haraimodoshi, 0) & "円"
            Me.lblSummary.Text = summary
            ' The closing message depends on whether a stop was requested, not on whether every
            ' day was reached.
            AddLog(If(_StopFlg, "自動運転を停止しました。", "自動運転が終了しました。"))

            If RegistryCom.GetCurrentUserRegistry(REG_MAIL_SUBKEY, "MailFlg", "0") = "1" Then
                Await SendMail(summary)
            End If

        Catch ex As Exception
            Exception_Shori(ex)
        Finally
            ' Runs even after an exception, which reopens closing and clears the shared running
            ' flag.
            AutoRunningFlg = "0"
            Me.cmdStop.Enabled = False
            Me.cmdClose.Enabled = True
        End Try

    End Function

    '対象日のレース（締切順）
    Private Function GetRaceList(ByVal pKaisaibi As String) As DataTable

        ' Ordering by denwaShimekiri as text puts HHmm times in time order, and ties fall back to
        ' venue then race.
        Dim sql As String = "SELECT kaijyoNo, raceNo, denwaShimekiri FROM RaceInfo WHERE kaisaibi=@kaisaibi ORDER BY denwaShimekiri, kaijyoNo, raceNo"
        Dim ds As New DataTable()
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            Using da As New SQLiteDataAdapter(sql, cn)
                da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                da.Fill(ds)
            End Using
        End Using
        ' The table is returned undisposed; the Using in AutoRun disposes it.
        Return ds

    End Function

    '自動運転設定で選択された開催場・レースか
    Private Function IsTargetRace(ByVal pKaijyoNo As String, ByVal pRaceNo As Integer) As Boolean

        ' A venue must first be enabled by its own Kaijyo flag before its race string is
        ' consulted.
        If RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "Kaijyo" & pKaijyoNo, "0") <> "1" Then Return False
        ' Character pRaceNo of the string marks race pRaceNo. With "110000000001", races 1, 2 and
        ' 12 are targets; a string shorter than pRaceNo makes Mid return "" and so False.
        Return Mid(RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "Kaijyo" & pKaijyoNo & "Race", ""), pRaceNo, 1) = "1"

    End Function

    '買い目：全国勝率の高い順（同率は艇番の若い順）に３艇（3連単）または２艇（2連単）
    Private Function GetKumiban(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As Integer, ByVal pKenshu As String) As String

        ' Kenshu "2" takes two boats and anything else takes three, matching the labels in
        ' AutoConfirmForm.
        Dim count As Integer = If(pKenshu = "2", 2, 3)
        ' Boats are ranked by zenkokuShoritsu from high to low, with ties going to the lower
        ' teiban, and LIMIT keeps only the number the kenshu needs.
        Dim sql As String = "SELECT teiban FROM ShussoHyo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo ORDER BY zenkokuShoritsu DESC, teiban ASC LIMIT @count"
        Dim teiban As New List(Of String)
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            Using cmd As New SQLiteCommand(sql, cn)
                cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                cmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                cmd.Parameters.AddWithValue("@raceNo", pRaceNo)
                cmd.Parameters.AddWithValue("@count", count)
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        teiban.Add(dr("teiban").ToString())
                    End While
                End Using
            End Using
        End Using
        ' For example, top teiban 3, 1 and 5 give "3-1-5". Too few rows give "", which AutoRun
        ' treats as no programme.
        If teiban.Count < count Then Return ""
        Return String.Join("-", teiban)

    End Function

    Private Sub SaveTohyoRireki(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As Integer, ByVal pAutoMode As String, ByVal pKenshu As String, ByVal pKumiban As String, ByVal pKingaku As Long)

        Dim sql As String = "INSERT INTO TohyoRireki (kaisaibi, kaijyoNo, raceNo, autoMode, kenshu, kumiban, kingaku, tohyoNichiji) " &
                            "VALUES (@kaisaibi, @kaijyoNo, @raceNo, @autoMode, @kenshu, @kumiban, @kingaku, @tohyoNichiji)"
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            Using cmd As New SQLiteCommand(sql, cn)
                cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                cmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                cmd.Parameters.AddWithValue("@raceNo", pRaceNo)
                cmd.Parameters.AddWithValue("@autoMode", pAutoMode)
                cmd.Parameters.AddWithValue("@kenshu", pKenshu)
                cmd.Parameters.AddWithValue("@kumiban", pKumiban)
                cmd.Parameters.AddWithValue("@kingaku", pKingaku)
                ' The local time of recording, stored as text.
                cmd.Parameters.AddWithValue("@tohyoNichiji", Now.ToString("yyyy/MM/dd HH:mm:ss"))
                cmd.ExecuteNonQuery()
            End Using
        End Using

    End Sub

    '払戻金額（結果がなければ -1）
    Private Function GetHaraimodoshi(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As Integer, ByVal pKenshu As String, ByVal pKumiban As String, ByVal pKingaku As Long) As Long

        Dim sql As String = "SELECT kumiban, haraimodoshi FROM RaceKekka WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo AND kenshu=@kenshu"
        ' -1 means RaceKekka has no rows for that race and kenshu. The first row read sets it to
        ' 0, so a losing bet reads as 0.
        Dim haraimodoshi As Long = -1
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            Using cmd As New SQLiteCommand(sql, cn)
                cmd.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                cmd.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                cmd.Parameters.AddWithValue("@raceNo", pRaceNo)
                cmd.Parameters.AddWithValue("@kenshu", pKenshu)
                Using dr As SQLiteDataReader = cmd.ExecuteReader()
                    While dr.Read()
                        If haraimodoshi < 0 Then haraimodoshi = 0
                        If dr("kumiban").ToString() = pKumiban AndAlso Not IsDBNull(dr("haraimodoshi")) Then
                            ' haraimodoshi is per 100 yen, so 1520 with a 300 stake gives 1520 *
                            ' 300 \ 100 = 4560. Several matching rows add up.
                            haraimodoshi = haraimodoshi + CLng(dr("haraimodoshi")) * pKingaku \ 100
                        End If
                    End While
                End Using
            End Using
        End Using
        Return haraimodoshi

    End Function

    Private Sub AddTohyo(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As Integer, ByVal pKenshu As String, ByVal pKumiban As String, ByVal pKingaku As Long)

        ' In 実践モード this lookup runs before the deadline, so the column shows 未確定 unless RaceKekka
        ' already holds rows for the race.
        Dim haraimodoshi As Long = GetHaraimodoshi(pKaisaibi, pKaijyoNo, pRaceNo, pKenshu, pKumiban, pKingaku)
        Dim item As New ListViewItem(FormatKaisaibi(pKaisaibi))
        item.SubItems.Add(BoatRaceInfo.GetKaijyoName(pKaijyoNo))
        item.SubItems.Add(pRaceNo & "R")
        item.SubItems.Add(If(pKenshu = "2", "2連単 ", "3連単 ") & pKumiban)
        item.SubItems.Add(FormatNumber(pKingaku, 0))
        item.SubItems.Add(If(haraimodoshi < 0, "未確定", FormatNumber(haraimodoshi, 0)))
        Me.lvwTohyo.Items.Add(item)
        item.EnsureVisible()

        _TohyoSu = _TohyoSu + 1
        _TohyoKingaku = _TohyoKingaku + pKingaku
        ' Every call counts toward the bet count and the amount, but only payouts above zero count
        ' toward the payout total.
        If haraimodoshi > 0 Then _Haraimodoshi = _Haraimodoshi + haraimodoshi

    End Sub

    Private Sub AddLog(ByVal pText As String)

        Me.lstLog.Items.Add(Now.ToString("HH:mm:ss") & " " & pText)
        ' Scrolls the list so the newest line stays visible.
        Me.lstLog.TopIndex = Me.lstLog.Items.Count - 1
        LogCom.LogFileWrite("自動運転：" & pText)

    End Sub

    Private Function FormatKaisaibi(ByVal pKaisaibi As String) As String
        ' Expects yyyyMMdd, so 20261215 becomes 2026/12/15.
        Return Mid(pKaisaibi, 1, 4) & "/" & Mid(pKaisaibi, 5, 2) & "/" & Mid(pKaisaibi, 7, 2)
    End Function

    'お知らせメール（結果の集計）
    Private Async Function SendMail(ByVal pSummary As String) As Task

        Dim mailAddress As String = RegistryCom.GetCurrentUserRegistry(REG_MAIL_SUBKEY, "MailAddress", "")
        ' With no saved address, no mail is sent and nothing is logged.
        If mailAddress = "" Then Exit Function
        ' The full-width spaces separating the summary parts become line breaks, giving one figure
        ' per line.
        Dim body As String = APP_TITLE & " 自動運転結果（" & Me.lblMode.Text & "）" & vbCrLf & vbCrLf & pSummary.Replace("　", vbCrLf) & vbCrLf
        Try
            ' SmtpClient.Send blocks, so it runs on a pool thread while the form awaits it.
            Await Task.Run(Sub()
                               Using msg As New System.Net.Mail.MailMessage(MAIL_ADD_FROM, mailAddress, APP_TITLE & " 自動運転結果", body)
                                   Using smtp As New System.Net.Mail.SmtpClient(MAIL_SMTP_SERVER, MAIL_SMTP_SERVER_PORT_NO)
                                       smtp.Timeout = 10000
                                       ' SSL is turned on for every port other than 25.
                                       smtp.EnableSsl = (MAIL_SMTP_SERVER_PORT_NO <> 25)
                                       smtp.Credentials = New System.Net.NetworkCredential(MAIL_SMTP_SERVER_ACCOUNT_ID, MAIL_SMTP_SERVER_ACCOUNT_PWD)
                                       smtp.Send(msg)
                                   End Using
                               End Using
                           End Sub)
            AddLog("結果をメールで送信しました。")
        Catch ex As Exception
            ' A mail failure is only written to the log, so the run still ends without an error
            ' dialog.
            LogCom.LogFileWrite("自動運転結果のメール送信に失敗しました：" & ex.Message)
        End Try

    End Function

End Class
