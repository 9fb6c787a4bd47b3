' Event handlers for the main form: they keep the venue and race checkbox grid in step, open modal
' dialogs from buttons and the toolbar, and pick races from a registry setting. Checkbox handlers
' read the venue and race indexes from the sender RaceCell and index the chkKaijyo and chkRace
' arrays, starting at 1, before repainting raceGrid. Most toolbar handlers first refresh user info
' with GetUserInfo. They then read per-user registry flags that both decide whether a dialog opens
' and set the visibility of the import and export buttons. ShinEiLeagCheck checks the entrants of
' one race against their latest FanTecho record. Exceptions in most handlers go to Exception_Shori
' rather than propagating.
Option Strict Off
Option Explicit On

Imports System.Data.SQLite

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    'レース選択用CHECKBOXコントロール配列
    'レース一覧表示用FlexGridコントロール

    Private Sub ButtonStatus(ByVal pEnable As Boolean)

        ' The five setting buttons are switched on or off as one group. If a later assignment
        ' throws, the earlier ones keep their new state and the error goes to Exception_Shori.
        Try

            Me.cmdAllCheckON.Enabled = pEnable
            Me.cmdAllCheckOFF.Enabled = pEnable
            Me.cmdOsusumeCheckON.Enabled = pEnable
            Me.cmdAutoSet.Enabled = pEnable
            Me.cmdMailSet.Enabled = pEnable

        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

    End Sub
    '----------------------------------------------------------------------------
    '　機能：新鋭リーグ判定
    '　引数：STRING    - (I ) 開催場（Array値）
    '　　　：STRING    - (I ) R（Array値）
    '　戻値：INTEGER
    '----------------------------------------------------------------------------
    Private Function ShinEiLeagCheck(ByVal pKaijyoNo As String, ByVal pRaceNo As String) As Integer

        ' The result starts at 1 and only a matching entrant changes it to 0. A zero _MaxYoseiki,
        ' no entrants, no qualifying record or a caught exception all return 1.
        ShinEiLeagCheck = 1

        Try

            Dim strSQL As New System.Text.StringBuilder

            ' A zero _MaxYoseiki turns the check off before any database access.
            If _MaxYoseiki = 0 Then Exit Function

            '出走表のログインユーザ抽出用
            strSQL.Append("SELECT * FROM ShussoHyo ")
            ' The query selects every entrant of the given venue and race on _Kaisaibi, ordered by
            ' teiban. Null arguments and a null _Kaisaibi are bound as empty strings rather than
            ' as nulls.
            strSQL.Append("WHERE kaisaibi=@kaisaibi ")
            strSQL.Append("AND kaijyoNo=@kaijyoNo ")
            strSQL.Append("AND raceNo=@raceNo ")
            strSQL.Append("ORDER BY teiban ASC")

            ' One connection serves both the entrant query and every per-entrant FanTecho lookup
            ' inside the loop.
            Using cn = DBManager.GetConnectDB()
                Using da As New SQLiteDataAdapter(strSQL.ToString, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", If(_Kaisaibi, ""))
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", If(pKaijyoNo, ""))
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", If(pRaceNo, ""))
                    Using dt As New DataTable
                        da.Fill(dt)

                        Dim Cnt = 0

                        For Cnt = 0 To dt.Rows.Count - 1

                            '入力値のＤＢ再チェック
                            '指定した計算期間の最後評価値を取得する
                            strSQL = New System.Text.StringBuilder
                            ' For the current entrant, this takes the single row whose kikan is
                            ' the greatest value not above _Kikan. That row is the latest record
                            ' at or before the chosen period.
                            strSQL.Append("SELECT * FROM FanTecho WHERE torokuBango =@torokuBango AND kikan<=@kikan ORDER BY kikan DESC LIMIT 1")

                            Using da2 As New SQLiteDataAdapter(strSQL.ToString, cn)
                                da2.SelectCommand.Parameters.AddWithValue("@torokuBango", dt.Rows(Cnt).Item("torokuBango").ToString())
                                da2.SelectCommand.Parameters.AddWithValue("@kikan", If(_Kikan, ""))
                                Using dt2 As New DataTable
                                    da2.Fill(dt2)

                                    'データが取得できた場合
                                    If dt2.Rows.Count = 1 Then
                                        ' A null naiyo is skipped, so that entrant can never make
                                        ' the result 0.
                                        If IsDBNull(dt2.Rows(0).Item("naiyo")) = False Then

                                            Dim strVal As String

                                            ' naiyo is encoded to Shift-JIS bytes, and byte2str
                                            ' extracts a three-character field at a fixed position
                                            ' from them.
                                            strVal = TypeChangeCom.byte2str(System.Text.Encoding.GetEncoding("shift-jis").GetBytes(dt2.Rows(0).Item("naiyo")), 192, 3)

                                            ' A field equal to "000" or not numeric is ignored, so
                                            ' CInt below only sees numeric text.
                                            If strVal <> "000" And IsNumeric(strVal) = True Then
                                                ' Worked example: with _MaxYoseiki 120, a field of
                                                ' 104 gives a difference of 16 and sets the result
                                                ' to 0, while 105 gives 15 and leaves it at 1. The
                                                ' first entrant that qualifies ends the loop.
                                                If (_MaxYoseiki - CInt(strVal)) >= 16 Then
                                                    ShinEiLeagCheck = 0
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    End If

                                End Using
                            End Using

                        Next

                    End Using
                End Using
            End Using

        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

    End Function
    '----------------------------------------------------------------------------
    '　機能：開催場チェック用CheckBoxのCheckChangedイベントプロシージャ
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub chkKaijyo_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Dim Venue As Integer

            ' The sender must be a RaceCell, and its Venue picks both the venue box and its row of
            ' race boxes. A sender of any other type throws, and the error is handled below.
            Venue = CType(sender, RaceCell).Venue

            ' Checking a venue enables and checks all its races. Unchecking it clears and
            ' disables them. The race boxes therefore follow the venue box.
            If chkKaijyo(Venue).CheckState = CheckState.Checked Then

                ' A checked venue box gets the active checked colours.
                With chkKaijyo(Venue)
                    .ForeColor = FRCOLOR_ACTIVE_CHECK
                    .BackColor = BGCOLOR_ACTIVE_CHECK
                End With

                Dim RaceNo As Integer

                '関連するレースチェックボックスをチェックON
                For RaceNo = 1 To BoatRaceInfo.GetMaxRaceSu

                    ' Races 1 to GetMaxRaceSu are all checked and enabled, including races the
                    ' user had cleared one by one.
                    With chkRace(Venue, RaceNo)
                        .CheckState = CheckState.Checked
                        .Enabled = True
                    End With

                Next

            Else

                With chkKaijyo(Venue)

                    ' The colour of an unchecked venue depends on whether the venue box itself is
                    ' enabled.
                    If .Enabled = True Then
                        .ForeColor = FRCOLOR_ACTIVE_UNCHECK
                        .BackColor = BGCOLOR_ACTIVE_UNCHECK
                    Else
                        .ForeColor = FRCOLOR_DEACTIVE_UNCHECK
                        .BackColor = BGCOLOR_DEACTIVE_UNCHECK
                    End If

                End With

                Dim RaceNo As Integer

                '関連するレースチェックボックスをチェックOFF
                For RaceNo = 1 To BoatRaceInfo.GetMaxRaceSu

                    ' Every race is cleared and disabled, so no race of an unchecked venue stays
                    ' selected or can be selected.
                    With chkRace(Venue, RaceNo)
                        .CheckState = CheckState.Unchecked
                        .Enabled = False
                    End With
                Next
            End If

        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

        ' Invalidate sits outside the Try, so the grid is repainted even when the updates above
        ' threw part-way through.
        If raceGrid IsNot Nothing Then
            raceGrid.Invalidate()
        End If

    End Sub

    '----------------------------------------------------------------------------
    '　機能：レース選択用CheckBoxのCheckChangedイベントプロシージャ
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub chkRace_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' Venue and Race from the sender RaceCell index the chkRace array. The colour scheme
            ' matches the one used for venue boxes.
            With CType(sender, RaceCell)

                Dim Venue As Integer = .Venue
                Dim Race As Integer = .Race

                If chkRace(Venue, Race).CheckState = CheckState.Checked Then
                    With chkRace(Venue, Race)
                        .ForeColor = FRCOLOR_ACTIVE_CHECK
                        .BackColor = BGCOLOR_ACTIVE_CHECK
                    End With

                Else

                    ' An unchecked race takes the active or inactive unchecked colours based on
                    ' its venue box's Enabled state, not its own.
                    If chkKaijyo(Venue).Enabled = True Then
                        With chkRace(Venue, Race)
                            .ForeColor = FRCOLOR_ACTIVE_UNCHECK
                            .BackColor = BGCOLOR_ACTIVE_UNCHECK
                        End With
                    Else
                        With chkRace(Venue, Race)
                            .ForeColor = FRCOLOR_DEACTIVE_UNCHECK
                            .BackColor = BGCOLOR_DEACTIVE_UNCHECK
                        End With
                    End If


                End If

            End With

        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

        ' The grid is repainted after any race change, including one whose colour update failed.
        If raceGrid IsNot Nothing Then
            raceGrid.Invalidate()
        End If

    End Sub

    '----------------------------------------------------------------------------
    '　機能：自動設定
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub cmdAutoSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAutoSet.Click

        Try

            '自動設定選択フォーム表示
            Using frmAutoSet As New AutoSetConfirmForm
                ' The dialog is modal, so the registry is read only after it closes.
                frmAutoSet.ShowDialog()
            End Using
            ' DoEvents processes pending window messages, so the form can redraw before the label
            ' is updated.
            Application.DoEvents()


            ' A missing AutoSetPlan counts as "0" and shows the self-set label. Any other value
            ' shows the recommended-setting label.
            If RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "0") = "0" Then
                Me.lblAutoSetMsg.Text = "自動運転設定：自分で設定"
            Else
                Me.lblAutoSetMsg.Text = "自動運転設定：おすすめ設定"

            End If

        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

    End Sub


    '----------------------------------------------------------------------------
    '　機能：メールの実行
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub cmdMailSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMailSet.Click

        Try

            'メール設定を行う
            Using frmMail As New MailSetForm
                ' The mail dialog is modal and is disposed by Using when it closes.
                frmMail.ShowDialog()
            End Using
            Application.DoEvents()

        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：おすすめレースに設定
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub cmdOsusumeCheckON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOsusumeCheckON.Click

        Try


            ' The selection dialog is shown modally and disposed explicitly. The registry choice
            ' is read only after it has closed.
            Dim FrmOsusumeRace As New OsusumeRaceForm

            ' フォームを表示
            FrmOsusumeRace.ShowDialog()

            ' フォームを破棄
            FrmOsusumeRace.Dispose()
            FrmOsusumeRace = Nothing
            Application.DoEvents()

            ' OsusumeRace defaults to "1" when it is absent. A value outside "1" to "5" runs no
            ' selection routine and leaves the checkboxes unchanged.
            Select Case RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "OsusumeRace", "1")

                Case "1"

                    Call OsusumeRace1()

                Case "2"

                    Call OsusumeRace2()

                Case "3"

                    Call OsusumeRace3()

                Case "4"

                    ' Choices 4 and 5 call BangumiInfoRead first, so that routine always runs
                    ' before OsusumeRace4 or OsusumeRace5.
                    Call BangumiInfoRead()
                    Call OsusumeRace4()

                Case "5"

                    Call BangumiInfoRead()
                    Call OsusumeRace5()

            End Select


        Catch ex As Exception
            Call Exception_Shori(ex)
        End Try

    End Sub


    '----------------------------------------------------------------------------
    '　機能：データ出力ボタンクリック
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonDataExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDataExport.Click

        Try


            ' User info must be fetched before anything else. On failure a warning is shown and no
            ' permission flag is read.
            If GetUserInfo(Me, gUserId) = False Then
                MsgBoxTop("ユーザ情報の取得に失敗しました。サービスを起動できません。" & vbCr & "この現象が続く場合はサポートセンターへお問い合わせください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The DataExport flag gates the dialog and also sets the button's visibility. A
            ' non-member is shown a notice and the button is hidden from then on.
            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataExport", "0") = "1" Then
                Me.ToolStripButtonDataExport.Visible = True
            Else
                Me.ToolStripButtonDataExport.Visible = False
                MsgBoxTop("データ出力会員以外の方は閲覧できません", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The export dialog opens only after both checks pass.
            Using frmDataExport As New DataExportForm
                frmDataExport.ShowDialog()
            End Using


        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

    End Sub


    '----------------------------------------------------------------------------
    '　機能：対象外にする
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub cmdAllCheckOFF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAllCheckOFF.Click

        Try

            Dim maxkaijyou, KaijyoCnt As Integer

            ' The venue count comes from BoatRaceInfo, and boxes are indexed from 1 up to that
            ' count.
            maxkaijyou = BoatRaceInfo.GetMaxKaijyoSu

            For KaijyoCnt = 1 To maxkaijyou

                ' This loop only unchecks the venue boxes. It does not change any race box
                ' directly.
                Me.chkKaijyo(KaijyoCnt).CheckState = CheckState.Unchecked

            Next


        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：対象にする
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub cmdAllCheckON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAllCheckON.Click

        Try

            Dim maxkaijyou, KaijyoCnt As Integer
            Dim RaceCnt As Integer
            maxkaijyou = BoatRaceInfo.GetMaxKaijyoSu

            '選択されていない会場についてはチェックON、それに伴って全レースも対象となる

            For KaijyoCnt = 1 To maxkaijyou

                ' Disabled venues are skipped, so they stay unchecked and their races stay as they
                ' were.
                If Me.chkKaijyo(KaijyoCnt).Enabled = True Then

                    ' The venue is set to checked even if it was already checked.
                    Me.chkKaijyo(KaijyoCnt).CheckState = CheckState.Checked

                    For RaceCnt = 1 To BoatRaceInfo.GetMaxRaceSu
                        ' Only races that are enabled and unchecked are switched on. Disabled
                        ' races are left alone.
                        If Me.chkRace(KaijyoCnt, RaceCnt).Enabled = True Then
                            If Me.chkRace(KaijyoCnt, RaceCnt).CheckState = CheckState.Unchecked Then
                                Me.chkRace(KaijyoCnt, RaceCnt).CheckState = CheckState.Checked
                            End If

                        End If
                    Next
                End If
            Next

        Catch ex As Exception


            Call Exception_Shori(ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：ログイン設定
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonLoginSet_Click(sender As Object, e As EventArgs) Handles ToolStripButtonLoginSet.Click

        Try

            ' The login settings dialog is modal and is disposed by Using once it closes.
            Using frmLoginSetForm As New LoginSetForm
                frmLoginSetForm.ShowDialog()
            End Using


        Catch ex As Exception
            Call Exception_Shori(ex)
        End Try

    End Sub


    '----------------------------------------------------------------------------
    '　機能：入出金
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonNyuShukkinZandaka_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNyuShukkinZandaka.Click

        Try

            ' While the maintenance flag is 1 and today's yyyyMMdd string is not earlier than
            ' Enabled_PracticeMentenanceDateFrom, the dialog is blocked and the configured message
            ' is shown. The comparison is between strings, so it orders dates properly only when
            ' the stored value uses the same eight-digit form.
            If Enabled_PracticeMentenanceFlg = 1 Then
                If Now.ToString("yyyyMMdd") >= Enabled_PracticeMentenanceDateFrom Then
                    MsgBoxTop(Enabled_PracticeMentenanceMessage, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            ' The deposit and balance dialog opens modally only after the maintenance gate passes.
            Using frmNyuShukkinZandaka As New NyuShukkinZandakaForm
                frmNyuShukkinZandaka.ShowDialog()
            End Using
            Application.DoEvents()


        Catch ex As Exception
            Call Exception_Shori(ex)
        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：収支
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonShushi_Click(sender As Object, e As EventArgs) Handles ToolStripButtonShushi.Click

        Try

            ' The income and expense dialog is opened modally with no permission or maintenance
            ' check.
            Using frmShushi As New ShushiForm
                frmShushi.ShowDialog()
            End Using
            Application.DoEvents()

        Catch ex As Exception
            Call Exception_Shori(ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：画面閉じる
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonClose_Click(sender As Object, e As EventArgs) Handles ToolStripButtonClose.Click

        Try
            Me.Close()

        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：自動運転の開始
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonAutoStart_Click(sender As Object, e As EventArgs) Handles ToolStripButtonAutoStart.Click

        Try

            ' Any exception that escapes AutoStart is reported through Exception_Shori, and the
            ' form stays open.
            AutoStart()

        Catch ex As Exception
            Call Exception_Shori(ex)
        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：公式サイトへの移動
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonOfficialHp_Click(sender As Object, e As EventArgs) Handles ToolStripButtonOfficialHp.Click

        Try

            ' The official site address is passed to WebCom.WebNavigate1. A failure is reported
            ' rather than thrown.
            WebCom.WebNavigate1("http://www.boatrace.jp")

        Catch ex As Exception

            Call Exception_Shori(ex)

        End Try

    End Sub


    '----------------------------------------------------------------------------
    '　機能：入金予約
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonNyukinYoyaku_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNyukinYoyaku.Click

        Try

            ' This is the same maintenance gate as on the deposit and balance button, with the
            ' same string comparison of dates.
            If Enabled_PracticeMentenanceFlg = 1 Then
                If Now.ToString("yyyyMMdd") >= Enabled_PracticeMentenanceDateFrom Then
                    MsgBoxTop(Enabled_PracticeMentenanceMessage, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            ' The form is shown modally and then disposed by hand instead of through Using.
            Dim frmNyukinYoyaku As New NyukinAutoSetForm
            frmNyukinYoyaku.ShowDialog()
            frmNyukinYoyaku.Dispose()
            frmNyukinYoyaku = Nothing

            Application.DoEvents()


        Catch ex As Exception
            Call Exception_Shori(ex)
        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：サイトメッセージ
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonMessage_Click(sender As Object, e As EventArgs) Handles ToolStripButtonMessage.Click

        Try

            ' Each message button first refreshes user info and then syncs the import and export
            ' buttons with their registry flags. Their visibility can therefore change even when
            ' the click shows nothing.
            If GetUserInfo(Me, gUserId) = False Then
                MsgBoxTop("ユーザ情報の取得に失敗しました。サービスを起動できません。" & vbCr & "この現象が続く場合はサポートセンターへお問い合わせください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataImport", "0") = "1" Then
                Me.ToolStripButtonDataImport.Visible = True
            Else
                Me.ToolStripButtonDataImport.Visible = False
            End If

            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataExport", "0") = "1" Then
                Me.ToolStripButtonDataExport.Visible = True
            Else
                Me.ToolStripButtonDataExport.Visible = False
            End If

            ' The message form runs on its own thread marked STA, which Windows Forms needs for UI
            ' work, and the click returns at once. A thread created this way is a foreground
            ' thread, so it keeps the process running until it ends.
            Dim thread As New System.Threading.Thread(AddressOf ShowFrmMsgCom)
            thread.SetApartmentState(Threading.ApartmentState.STA)
            thread.Start()
            Application.DoEvents()

        Catch ex As Exception
            Call Exception_Shori(ex)
        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonTokusenMessage1_Click(sender As Object, e As EventArgs) Handles ToolStripButtonTokusenMessage1.Click

        Try

            If GetUserInfo(Me, gUserId) = False Then
                MsgBoxTop("ユーザ情報の取得に失敗しました。サービスを起動できません。" & vbCr & "この現象が続く場合はサポートセンターへお問い合わせください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataImport", "0") = "1" Then
                Me.ToolStripButtonDataImport.Visible = True
            Else
                Me.ToolStripButtonDataImport.Visible = False
            End If

            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataExport", "0") = "1" Then
                Me.ToolStripButtonDataExport.Visible = True
            Else
                Me.ToolStripButtonDataExport.Visible = False
            End If

            ' A missing TokusenMsg1 flag, or one equal to "0", blocks this view with a notice. Any
            ' other value opens it.
            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "TokusenMsg1", "0") = "0" Then
                MsgBoxTop("特選情報１は閲覧できません", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' This uses the same STA thread pattern as the site message button, but starts
            ' ShowFrmMsgPay instead.
            Dim thread As New System.Threading.Thread(AddressOf ShowFrmMsgPay)
            thread.SetApartmentState(Threading.ApartmentState.STA)
            thread.Start()
            Application.DoEvents()

        Catch ex As Exception
            Call Exception_Shori(ex)
        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonTokusenMessage2_Click(sender As Object, e As EventArgs) Handles ToolStripButtonTokusenMessage2.Click

        Try

            If GetUserInfo(Me, gUserId) = False Then
                MsgBoxTop("ユーザ情報の取得に失敗しました。サービスを起動できません。" & vbCr & "この現象が続く場合はサポートセンターへお問い合わせください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataImport", "0") = "1" Then
                Me.ToolStripButtonDataImport.Visible = True
            Else
                Me.ToolStripButtonDataImport.Visible = False
            End If

            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataExport", "0") = "1" Then
                Me.ToolStripButtonDataExport.Visible = True
            Else
                Me.ToolStripButtonDataExport.Visible = False
            End If

            ' The TokusenMsg2 flag gates this view the same way, with "0" or a missing value
            ' blocking it.
            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "TokusenMsg2", "0") = "0" Then
                MsgBoxTop("特選情報２は閲覧できません", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The form for this view runs on its own STA thread through ShowFrmMsgSecret and does
            ' not block the main form.
            Dim thread As New System.Threading.Thread(AddressOf ShowFrmMsgSecret)
            thread.SetApartmentState(Threading.ApartmentState.STA)
            thread.Start()
            Application.DoEvents()

        Catch ex As Exception
            Call Exception_Shori(ex)
        End Try

    End Sub

    '----------------------------------------------------------------------------
    '　機能：データインポート
    '　引数：OBJECT    - (I ) Sender Object
    '　引数：EventArgs - (I ) EventArgs
    '　戻値：
    '----------------------------------------------------------------------------
    Private Sub ToolStripButtonDataImport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDataImport.Click

        ' These checks run outside the Try, so exceptions from GetUserInfo or the registry reads
        ' are not caught by this handler.
        If GetUserInfo(Me, gUserId) = False Then
            MsgBoxTop("ユーザ情報の取得に失敗しました。サービスを起動できません。" & vbCr & "この現象が続く場合はサポートセンターへお問い合わせください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataExport", "0") = "1" Then
            Me.ToolStripButtonDataExport.Visible = True
        Else
            Me.ToolStripButtonDataExport.Visible = False
        End If

        ' The DataImport flag is checked after the export button is synced, so a refused user
        ' still sees the export button updated.
        If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataImport", "0") = "1" Then
            Me.ToolStripButtonDataImport.Visible = True
        Else
            Me.ToolStripButtonDataImport.Visible = False
            MsgBoxTop("データ取込会員以外の方は閲覧できません", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Try


            'クライアントクラスを生成
            Dim wc As New System.Net.WebClient()
            'ユーザー・エージェント
            wc.Headers.Add(WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_VALUE)
            'コンテンツタイプ
            wc.Headers.Add(WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_VALUE)
            'ダウンロード・ファイル名
            Dim stHttpsData As System.IO.Stream

            ' A DataImportAll value of "1" requests the full list file, and any other value
            ' requests the standard list. The current time appended as a query string makes the
            ' request URL different every second.
            If RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataImportAll", "0") = "1" Then
                stHttpsData = wc.OpenRead(URL_KYOTEI_IMP_DATA & IMPORT_ALLDATA_LST & "?" & Format(Now, "yyyyMMddHHmmss"))
            Else
                stHttpsData = wc.OpenRead(URL_KYOTEI_IMP_DATA & IMPORT_DATA_LST & "?" & Format(Now, "yyyyMMddHHmmss"))
            End If


            Dim sr As New System.IO.StreamReader(stHttpsData)

            Dim tmpStr As String

            ' The whole response is read into one string before any stream is closed.
            tmpStr = sr.ReadToEnd()

            ' The reader, the stream and the client are closed in this order only when the
            ' download succeeds. An exception skips these lines.
            sr.Close()
            sr.Dispose()
            stHttpsData.Close()
            stHttpsData.Dispose()
            wc.Dispose()

            ' Both branches store the downloaded text, so an empty response saves an empty
            ' DataImportList.
            If tmpStr <> "" Then
                RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "DataImportList", tmpStr)
            Else
                RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "DataImportList", "")
            End If

        Catch ex As Exception

            ' Any failure from the request through the registry write shows an error and returns
            ' without opening the import form.
            MsgBoxTop("データリストの取得に失敗しました。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub

        End Try

        ' The import form opens only after the list has been downloaded and saved to
        ' DataImportList.
        Using frmDataImport As New DataImportForm
            frmDataImport.ShowDialog()
        End Using

    End Sub

End Class
