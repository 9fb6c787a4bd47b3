Option Strict Off
Option Explicit On

Imports System.Data.SQLite

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the start-up checks for automatic operation, optionally downloads the recommended
    ''' pattern settings, records the chosen mode and venues, then shows AutoForm modally for the
    ''' chosen day or range. Each failed check either returns to the main form, with or without a
    ''' message, or ends the whole program with End.
    ''' </summary>
    Private Sub AutoStart()

        Try
            Dim i As Integer
            Dim autoMode As Integer
            '個人用ユーザ情報
            Dim strRiyoStatus As String
            Dim YukoKigen As String
            Dim NinshoTimeID As String
            Dim LastNinshoDateTime As String
            '個人用ユーザ情報
            'お勧めパターン
            Dim PatternID As String
            Dim DirPath As String
            '共有ソフト等フォルダから取得
            Dim DefURL As String
            Dim client As System.Net.WebClient
            Dim stream As System.IO.Stream
            Dim sr As System.IO.StreamReader
            Dim ex As System.Net.WebException
            Dim strYosoku As String
            Dim DefURL2 As String
            Dim client2 As System.Net.WebClient
            Dim stream2 As System.IO.Stream
            Dim sr2 As System.IO.StreamReader
            Dim strYosoku2 As String
            Dim strYosokuG() As String
            Dim Max As Integer
            Dim strYosokuS() As String
            Dim ex2 As System.Net.WebException
            'お勧めパターン
            Dim KaisaibiF As String
            Dim KaisaibiT As String

            '個人用ユーザ情報取得
            If Not GetUserInfo(Me, gUserId) Then
                ' Nothing below runs unless GetUserInfo succeeds for gUserId.
                MsgBoxTop("ユーザ情報の取得に失敗しました。自動運転を開始できません。" & vbCr & _
                          "この現象が続く場合はサポートセンターへお問い合わせください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            '利用状況の確認
            strRiyoStatus = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "RiyoStatus", "1")
            ' Status "4" ends the program; a missing value defaults to "1", which passes.
            If strRiyoStatus = "4" Then

                MsgBoxTop("申し訳ございませんが、現在、お客様のご都合により" & vbCr & _
                          "ソフトが利用停止となっております。" & vbCr & vbCr & _
                          "ご不明な点はサポートセンターにお問合せください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                '有効期限メッセージを出すため
                RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "LastNinshoDateTime", "")
                End
            End If

            '利用期限の確認
            YukoKigen = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "YukoKigen", "99999999")
            ' Both sides are eight-digit yyyyMMdd strings, so string comparison orders them as
            ' days; the default "99999999" is never exceeded, so a missing expiry never stops the
            ' program.
            If Format(Now, "yyyyMMdd") > YukoKigen Then
                MsgBoxTop("ご利用期限は" & Mid(YukoKigen, 1, 4) & "年" & Mid(YukoKigen, 5, 2) & "月" & Mid(YukoKigen, 7, 2) & "日迄です。" & vbCr & vbCr & _
                          "ご不明な点はご購入窓口にご連絡ください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End
            End If

            'パソコンの制限
            NinshoTimeID = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "NinshoTimeID", "")
            LastNinshoDateTime = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "LastNinshoDateTime", "")
            ' Both values default to "", so when neither is stored the check passes.
            If NinshoTimeID <> LastNinshoDateTime Then
                'レジストリに空をセットし、再度、認証処理を行っていただく。
                RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "LastNinshoDateTime", "")
                MsgBoxTop("別のパソコンで認証処理が実行されたまため、" & vbCr & _
                          "このパソコンでのご利用が制限されています。" & vbCr & _
                          "再度、このパソコンで認証処理を行いますか？", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End
            End If
            'パソコンの制限

            'お勧めパターン
            If RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "0") = "1" Then

                ' The pattern files are fetched only when AutoSetPlan is "1"; an empty PatternID
                ' stops the start with a warning.
                PatternID = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "PatternID", "")
                If PatternID = "" Then
                    MsgBoxTop("お勧めパターンが設定されていませんので、" & vbCr & _
                              "お勧め設定はご利用できません。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                DirPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & APP_NAME & "\Pattern\"
                If Not My.Computer.FileSystem.DirectoryExists(DirPath) Then
                    My.Computer.FileSystem.CreateDirectory(DirPath)
                End If

                strYosoku = ""
                Try
                    ' The pattern number is zero-padded to three digits, so PatternID "7" fetches
                    ' p007.ref from PATTERN_FOLDER_URL.
                    DefURL = PATTERN_FOLDER_URL & "p" & PatternID.ToString.PadLeft(3, "0"c) & ".ref"
                    client = New System.Net.WebClient
                    'ヘッダーの設定
                    client.Headers.Add(WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_VALUE)
                    client.Headers.Add(WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_VALUE)

                    'データ(HTMLファイル)のダウンロード
                    stream = client.OpenRead(DefURL)
                    '内容を取得するためにStreamReaderオブジェクトを作成する
                    sr = New System.IO.StreamReader(stream)
                    ' Only the first character of the .ref file is kept. It picks which .par file
                    ' is fetched next, and an empty file leaves strYosoku empty, so the second
                    ' download is skipped.
                    strYosoku = Mid(sr.ReadToEnd, 1, 1)
                    '閉じる
                    sr.Close()
                    sr.Dispose()
                    stream.Close()
                    stream.Dispose()
                    '後始末
                    client.Dispose()

                Catch ex
                    ' Only a WebException is caught here; the "(1)" in the message separates this
                    ' download's failure from the second one's.
                    MsgBoxTop("お勧め設定のダウンロードでエラーが発生しました。（１）" & vbCr & vbCr & ex.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End Try

                If strYosoku <> "" Then
                    Try
                        '対象パターンのレース設定項目
                        DefURL2 = PATTERN_FOLDER_URL & "p" & PatternID.ToString.PadLeft(3, "0"c) & "_" & strYosoku & ".par"
                        ' With PatternID "7" and first character "2", the file fetched is
                        ' p007_2.par.
                        client2 = New System.Net.WebClient
                        'ヘッダーの設定
                        client2.Headers.Add(WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_VALUE)
                        client2.Headers.Add(WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_VALUE)

                        'データ(HTMLファイル)のダウンロード
                        stream2 = client2.OpenRead(DefURL2)
                        '内容を取得するためにStreamReaderオブジェクトを作成する
                        sr2 = New System.IO.StreamReader(stream2)
                        strYosoku2 = sr2.ReadToEnd
                        '閉じる
                        sr2.Close()
                        sr2.Dispose()
                        stream2.Close()
                        stream2.Dispose()
                        '後始末
                        client2.Dispose()

                        ' The .par text is a list of name=value pairs joined by ":", and each pair
                        ' is written under REG_AUTOSET_OSUSUME_SUBKEY. For example, "A=1:B=2"
                        ' stores A as "1" and B as "2", and a later duplicate name overwrites an
                        ' earlier one.
                        strYosokuG = Split(strYosoku2, ":")
                        Max = UBound(strYosokuG)
                        For i = 0 To Max

                            strYosokuS = Split(strYosokuG(i), "=")
                            RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_OSUSUME_SUBKEY, strYosokuS(0), strYosokuS(1))
                        Next i

                    Catch ex2
                        MsgBoxTop("お勧め設定のダウンロードで例外が発生しました。（２）" & vbCr & vbCr & ex2.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End Try
                End If
            End If
            'お勧めパターン
            If ToolStripComboBoxAutoMode.SelectedIndex = 0 Then
                ' Combo indexes 0, 1 and 2 map to modes 1 (single-day test), 2 (period test) and 3
                ' (live), and the mode is also stored as AutoMode. With no item selected, autoMode
                ' stays 0 and none of the mode checks below apply.
                RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoMode", "1")
                autoMode = 1
            End If
            If ToolStripComboBoxAutoMode.SelectedIndex = 1 Then
                RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoMode", "2")
                autoMode = 2
            End If
            If ToolStripComboBoxAutoMode.SelectedIndex = 2 Then
                RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoMode", "3")
                autoMode = 3
            End If

            If autoMode = 3 Then
                ' Live mode is refused while the maintenance flag is 1 and today, as a yyyyMMdd
                ' string, is on or after Enabled_PracticeMentenanceDateFrom.
                If Enabled_PracticeMentenanceFlg = 1 Then
                    If Now.ToString("yyyyMMdd") >= Enabled_PracticeMentenanceDateFrom Then
                        MsgBoxTop(Enabled_PracticeMentenanceMessage, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                End If
            End If

            ' At least one venue checkbox must be ticked; the count runs over indexes 1 to
            ' GetMaxKaijyoSu.
            Dim checkedKaijyoCount As Integer = 0
            For i = 1 To BoatRaceInfo.GetMaxKaijyoSu
                If chkKaijyo(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    checkedKaijyoCount = checkedKaijyoCount + 1
                End If
            Next i
            If checkedKaijyoCount = 0 Then
                MsgBoxTop("自動運転する開催場を１つ以上選択してください", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If autoMode = 1 Then
                ' In single-day test mode, a Simulation1Flg of "0" returns without any message,
                ' unlike the other two modes.
                If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "Simulation1Flg", "0") = "0" Then
                    Exit Sub
                End If
                ' Each test mode needs a Yes before operation starts; any other answer returns to
                ' the main form.
                If MsgBoxTop("テストモード（単日）で、自動運転を開始します。" & vbCr & vbCr & "よろしいですか？", APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If

            ElseIf autoMode = 2 Then
                If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "Simulation2Flg", "0") = "0" Then
                    MsgBoxTop("テストモード（期間）での運転が制限されています。" & vbCr & vbCr & "ご不明な点はサポートセンターまでお問い合わせください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If MsgBoxTop("テストモード（期間）で、自動運転を開始します。" & vbCr & vbCr & "よろしいですか？", APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            ElseIf autoMode = 3 Then
                ' Live mode needs PracticeFlg set and then an OK from AutoConfirmForm, which is
                ' shown modal over this form.
                If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "PracticeFlg", "0") = "0" Then
                    MsgBoxTop("実践モードでの運転が制限されています。" & vbCr & vbCr & "ご不明な点はサポートセンターまでお問い合わせください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                Else
                    Dim frmC As AutoConfirmForm = New AutoConfirmForm()
                    Dim ret As DialogResult = frmC.ShowDialog(Me)
                    frmC.Dispose()
                    frmC = Nothing
                    ' frmC is disposed as soon as its result is read, and DoEvents lets the screen
                    ' catch up before the venue settings are written.
                    System.Windows.Forms.Application.DoEvents()
                    If ret <> Windows.Forms.DialogResult.OK Then
                        Exit Sub
                    End If
                End If
            End If


            ' Every venue that has a number first gets its Kaijyo key reset to "0", then
            ' SaveRegKaijyo writes each index, so no venue keeps a value from an earlier run
            ' unless SaveRegKaijyo writes one.
            For i = 1 To BoatRaceInfo.GetMaxKaijyoSu
                Dim KaijyoNo = BoatRaceInfo.GetKaijyoNo(i)
                If KaijyoNo <> "" Then
                    RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "Kaijyo" & KaijyoNo, "0")
                End If
            Next i
            For i = 1 To BoatRaceInfo.GetMaxKaijyoSu
                SaveRegKaijyo(i)
            Next i

            KaisaibiF = ""
            KaisaibiT = ""
            ' Modes 1 and 3 run a single day, so both ends are _Kaisaibi; mode 2 uses the
            ' _KaisaibiF to _KaisaibiT range, and for any other mode both ends stay empty.
            Select Case autoMode
                Case 1, 3
                    KaisaibiF = _Kaisaibi
                    KaisaibiT = _Kaisaibi
                Case 2
                    KaisaibiF = _KaisaibiF
                    KaisaibiT = _KaisaibiT
            End Select

            '下記からフォーム処理
            Dim frmAuto As AutoForm
            frmAuto = New AutoForm(KaisaibiF, KaisaibiT)
            ' The main form is hidden while AutoForm runs modally and shown again when it closes;
            ' DoEvents then lets the form repaint.
            Me.Visible = False
            frmAuto.ShowDialog()
            Me.Visible = True
            frmAuto.Dispose()
            frmAuto = Nothing
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every FanTecho row for the given kikan and returns the largest number that
    ''' TypeChangeCom.byte2str yields from its naiyo text for the arguments 192 and 3; rows with a
    ''' null or non-numeric value are skipped.
    ''' </summary>
    Private Function GetMaxYoseiki(ByVal pKikan As String) As Integer
        ' The result stays 0 when no row yields a number above 0, and also when an exception is
        ' reported, because it is replaced only at the end.
        GetMaxYoseiki = 0
        Try
            Dim naiyo As String
            Dim naiyoByte() As Byte
            Dim get_naiyo As Integer
            Dim get_naiyoMax As Integer
            Dim sql As String

            get_naiyoMax = 0

            sql = "SELECT naiyo from FanTecho WHERE kikan=@kikan"

            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLiteDataAdapter(sql, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kikan", pKikan)
                    Using ds As New System.Data.DataTable()
                        Dim cnt As Integer
                        da.Fill(ds)
                        For cnt = 0 To ds.Rows.Count - 1
                            If IsDBNull(ds.Rows(cnt)("naiyo")) = False Then
                                ' naiyo is converted to Shift-JIS bytes first, so the 192 and 3
                                ' given to byte2str apply to bytes of that encoding, not to
                                ' characters. For example, if two rows give "012" and "007", the
                                ' result is 12.
                                naiyoByte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(ds.Rows(cnt)("naiyo"))
                                naiyo = TypeChangeCom.byte2str(naiyoByte, 192, 3)
                                ' IsNumeric filters out blank and text values, so CInt is reached
                                ' only with numeric text.
                                If IsNumeric(naiyo) Then
                                    get_naiyo = CInt(naiyo)
                                    If get_naiyo > get_naiyoMax Then get_naiyoMax = get_naiyo
                                End If
                            End If
                        Next
                    End Using
                End Using
            End Using
            GetMaxYoseiki = get_naiyoMax
        Catch ex As Exception
            Exception_Shori(ex)
        End Try
    End Function

    ''' <summary>
    ''' Puts every venue and race cell into the inactive look: venue checkboxes are disabled,
    ''' unchecked and show "―", race cells are greyed, and the second info label is cleared and
    ''' disabled while the first stays enabled.
    ''' </summary>
    Private Sub InitClearChk()

        Try
            Dim kaijyo As Integer
            Dim r As Integer

            For kaijyo = 1 To BoatRaceInfo.GetMaxKaijyoSu()
                lblInfo1(kaijyo).ForeColor = FRCOLOR_DEACTIVE
                lblInfo1(kaijyo).BackColor = BGCOLOR_DEACTIVE
                lblInfo1(kaijyo).Enabled = True
                lblInfo2(kaijyo).ForeColor = FRCOLOR_DEACTIVE
                lblInfo2(kaijyo).BackColor = BGCOLOR_DEACTIVE
                lblInfo2(kaijyo).Enabled = False
                lblInfo2(kaijyo).Text = ""
                chkKaijyo(kaijyo).ForeColor = FRCOLOR_DEACTIVE_UNCHECK
                chkKaijyo(kaijyo).BackColor = BGCOLOR_DEACTIVE_UNCHECK
                chkKaijyo(kaijyo).Enabled = False
                chkKaijyo(kaijyo).CheckState = System.Windows.Forms.CheckState.Unchecked
                chkKaijyo(kaijyo).Text = "―"
                ' Race cells are indexed 1 to GetMaxRaceSu within each venue 1 to GetMaxKaijyoSu.
                For r = 1 To BoatRaceInfo.GetMaxRaceSu()
                    lblRace(kaijyo, r).ForeColor = FRCOLOR_DEACTIVE
                    lblRace(kaijyo, r).BackColor = BGCOLOR_DEACTIVE
                    chkRace(kaijyo, r).ForeColor = FRCOLOR_DEACTIVE_UNCHECK
                    chkRace(kaijyo, r).BackColor = BGCOLOR_DEACTIVE_UNCHECK
                    chkRace(kaijyo, r).Text = "―"
                Next
            Next

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

        ' raceGrid is repainted after the Try, so it refreshes even when an exception was
        ' reported, and only when raceGrid exists.
        raceGrid?.Invalidate()

    End Sub

    ''' <summary>
    ''' Opposite of InitClearChk: every venue checkbox is enabled and unchecked, and venue and race
    ''' cells take the active colours with "挑戦" as their text.
    ''' </summary>
    Private Sub InitAllKaijyoOpen()

        Try
            Dim kaijyo As Integer
            Dim r As Integer

            For kaijyo = 1 To BoatRaceInfo.GetMaxKaijyoSu()
                lblInfo1(kaijyo).ForeColor = FRCOLOR_ACTIVE
                lblInfo1(kaijyo).BackColor = BGCOLOR_ACTIVE
                lblInfo1(kaijyo).Enabled = True
                lblInfo2(kaijyo).ForeColor = FRCOLOR_ACTIVE
                lblInfo2(kaijyo).BackColor = BGCOLOR_ACTIVE
                lblInfo2(kaijyo).Enabled = True
                lblInfo2(kaijyo).Text = ""
                chkKaijyo(kaijyo).ForeColor = FRCOLOR_ACTIVE_UNCHECK
                chkKaijyo(kaijyo).BackColor = BGCOLOR_ACTIVE_UNCHECK
                chkKaijyo(kaijyo).Enabled = True
                chkKaijyo(kaijyo).CheckState = System.Windows.Forms.CheckState.Unchecked
                chkKaijyo(kaijyo).Text = "挑戦"
                For r = 1 To BoatRaceInfo.GetMaxRaceSu()
                    lblRace(kaijyo, r).ForeColor = FRCOLOR_ACTIVE
                    lblRace(kaijyo, r).BackColor = BGCOLOR_ACTIVE
                    chkRace(kaijyo, r).ForeColor = FRCOLOR_ACTIVE_UNCHECK
                    chkRace(kaijyo, r).BackColor = BGCOLOR_ACTIVE_UNCHECK
                    chkRace(kaijyo, r).Text = "挑戦"
                Next
            Next

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

        ' Repainted outside the Try for the same reason as in InitClearChk.
        raceGrid?.Invalidate()

    End Sub

    ''' <summary>
    ''' Recommendation 1: clears all race checks, then ticks every race of the day whose shinnyuHoho
    ''' is '1', except those for which ShinEiLeagCheck returns 1.
    ''' </summary>
    Private Sub OsusumeRace1()

        Try

            ' Clearing first makes the ticks reflect only this rule, not picks made by an earlier
            ' one.
            SetAllRaceCheckOFF()

            Dim kaijyoNo As String
            Dim raceNo As String
            Dim count As Integer
            Dim sql As String

            count = 0

            sql = "SELECT * from RaceInfo WHERE kaisaibi=@kaisaibi AND shinnyuHoho='1'"

            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLiteDataAdapter(sql, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    Using ds As New System.Data.DataTable()
                        da.Fill(ds)
                        Dim MaxRowCnt As Integer = ds.Rows.Count - 1
                        For cnt As Integer = 0 To MaxRowCnt
                            kaijyoNo = ds.Rows(cnt)("kaijyoNo")
                            raceNo = ds.Rows(cnt)("raceNo")
                            ' Only a return of exactly 1 excludes a race; any other value keeps
                            ' it.
                            If ShinEiLeagCheck(kaijyoNo, raceNo) <> 1 Then
                                SetRaceCheckON(kaijyoNo, raceNo)
                                count = count + 1
                            End If
                        Next
                    End Using
                End Using
            End Using

            ' When no race qualifies, the user is told so instead of being left with an empty
            ' grid.
            If count = 0 Then
                MsgBoxTop(MSG_OSUSUME_RACE_NASHI, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Recommendation 2: for each venue whose KaisaiInfo row for the day has nichime '1' or
    ''' saishubiFlg '1' and a grade of at least '1', ticks all of that venue's races except those
    ''' ShinEiLeagCheck marks with 1.
    ''' </summary>
    Private Sub OsusumeRace2()

        Try

            SetAllRaceCheckOFF()

            Dim kaijyoNo As String
            Dim raceNo As String
            Dim countRace As Integer
            Dim sql As String

            countRace = 0

            '最終日発売
            sql = "SELECT * from KaisaiInfo WHERE kaisaibi=@kaisaibi AND (nichime='1' or saishubiFlg='1') and grade>='1'"

            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLiteDataAdapter(sql, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    Using ds As New System.Data.DataTable()
                        da.Fill(ds)
                        Dim MaxRowCnt As Integer = ds.Rows.Count - 1
                        For cnt As Integer = 0 To MaxRowCnt
                            kaijyoNo = ds.Rows(cnt)("kaijyoNo")
                            '対象開催場1場の発売レース
                            sql = "SELECT * from RaceInfo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo ORDER BY raceNo ASC"

                            ' The per-venue query reuses the open connection cn, and its adapter
                            ' and table are disposed on each pass of the outer loop.
                            Using da1 As New SQLiteDataAdapter(sql, cn)
                                da1.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                                da1.SelectCommand.Parameters.AddWithValue("@kaijyoNo", kaijyoNo)
                                Using ds1 As New System.Data.DataTable()
                                    da1.Fill(ds1)
                                    Dim MaxRowCnt1 As Integer = ds1.Rows.Count - 1
                                    For cnt1 As Integer = 0 To MaxRowCnt1
                                        raceNo = ds1.Rows(cnt1)("raceNo")
                                        If ShinEiLeagCheck(kaijyoNo, raceNo) <> 1 Then
                                            SetRaceCheckON(kaijyoNo, raceNo)
                                            countRace = countRace + 1
                                        End If
                                    Next
                                End Using
                            End Using

                        Next
                    End Using
                End Using
            End Using

            ' countRace totals the ticked races across all venues, so the message appears only
            ' when no venue contributed any.
            If countRace = 0 Then
                MsgBoxTop(MSG_OSUSUME_RACE_NASHI, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Recommendation 3: ticks every race of the day that has at least one A1-class entrant with
    ''' motor2ritsu of 40.0 or more; ShinEiLeagCheck is not applied here.
    ''' </summary>
    Private Sub OsusumeRace3()

        Try

            SetAllRaceCheckOFF()

            Dim kaijyoNo As String
            Dim raceNo As String
            Dim countRace As Integer
            Dim sql As String

            countRace = 0

            'A1最上位のモーター級
            sql = "SELECT DISTINCT kaijyoNo,raceNo FROM ShussoHyo WHERE kaisaibi=@kaisaibi AND kyubetsu='A1' AND motor2ritsu>=40.0"

            ' DISTINCT returns each kaijyoNo and raceNo pair once, so a race with two qualifying
            ' entrants is ticked and counted only once.
            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLiteDataAdapter(sql, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    Using ds As New System.Data.DataTable()
                        da.Fill(ds)
                        Dim MaxRowCnt As Integer = ds.Rows.Count - 1
                        For cnt As Integer = 0 To MaxRowCnt
                            kaijyoNo = ds.Rows(cnt)("kaijyoNo")
                            raceNo = ds.Rows(cnt)("raceNo")
                            SetRaceCheckON(kaijyoNo, raceNo)
                            countRace = countRace + 1
                        Next
                    End Using
                End Using
            End Using

            If countRace = 0 Then
                    MsgBoxTop(MSG_OSUSUME_RACE_NASHI, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

End Class
