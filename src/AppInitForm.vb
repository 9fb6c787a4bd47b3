' A startup form that, once shown, runs the program's launch sequence in order and then hands over
' to the main window. The sequence is: user licence check, log cleanup, keeping the system awake,
' muting navigation sounds, table check, screen and network checks, data-access warm-up, optional
' notices, background data confirmation with a progress window, and finally the main form as a
' modal dialog. Most steps read or set shared globals such as the user ID, licence failure text
' and notice strings. Closing this form resets the thread execution state set during startup.
Imports System.Runtime.InteropServices

Friend Class AppInitForm

    ''' <summary>
    ''' Used in a pair: Shown requests continuous system-required state, and FormClosing passes
    ''' ES_CONTINUOUS alone, which clears that requirement.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function SetThreadExecutionState(esFlags As Integer) As Long
    End Function

    ''' <summary>
    ''' Flag values meant to be combined with Or before being passed to SetThreadExecutionState.
    ''' </summary>
    <Flags()>
    Private Enum EXECUTION_STATE As Integer
        ES_SYSTEM_REQUIRED = &H1
        ES_DISPLAY_REQUIRED = &H2
        ES_CONTINUOUS = &H80000000
    End Enum


    ''' <summary>
    ''' The flag applies the navigation-sound feature to the whole process, and passing True turns
    ''' the sound suppression on.
    ''' </summary>
    Public Shared Sub DisableNavigationSound(ByVal Enabled As Boolean)
        Dim FEATURE_DISABLE_NAVIGATION_SOUNDS As Integer = 21
        Dim SET_FEATURE_ON_PROCESS As Integer = &H2
        CoInternetSetFeatureEnabled(FEATURE_DISABLE_NAVIGATION_SOUNDS, SET_FEATURE_ON_PROCESS, Enabled)
    End Sub

    <DllImport("urlmon", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function CoInternetSetFeatureEnabled(
        ByVal FeatureEntry As Integer, ByVal dwFlags As Integer,
        ByVal fEnable As Boolean) As Integer
    End Function

    ''' <summary>
    ''' ユーザー認証処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckUser() As Boolean
        ' An empty string comes back when no user ID is stored in the current user's registry.
        gUserId = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "LicenseUserID", "")
        ' A failure with a licence message ends startup. A failure without one falls back to the
        ' authentication dialog.
        If GetUserInfo(Me, gUserId) = False Then
            If LicenseFailureMessage <> "" Then
                'ライセンス失敗（ユーザーが複数起動？）
                MessageBox.Show(Me, LicenseFailureMessage & System.Environment.NewLine & "ソフトを終了します。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            Else
                'ユーザー認証
                Using ninshoFrm As New NinshoForm
                    ' Any result other than OK makes Shown skip to its Finally block and close
                    ' this form.
                    If ninshoFrm.ShowDialog(Me) <> DialogResult.OK Then
                        Return False
                    End If
                End Using
            End If
        End If
        Return True
    End Function

    ' フォームクロージングイベント（フォームを閉じる前に発生する）
    Private Sub AppInitForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Call SetThreadExecutionState(EXECUTION_STATE.ES_CONTINUOUS)
    End Sub

    ''' <summary>
    ''' フォームが表示されたときのイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Async Sub AppInitForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Any exception from the steps below is shown in a message box, and the Finally block then
        ' closes the form.
        Try
            Dim mainFrm As MainForm


            'プログレスバーフォームオープン
            LblMsg.Text = "初期処理中・・・"
            ' Refresh repaints the label now, because the work up to the first Await runs on the
            ' UI thread.
            LblMsg.Refresh()
            'ユーザー認証
            If CheckUser() = False Then
                Exit Try
            End If
            LogCom.LogFileDelete()
            'スリープモード無効
            SetThreadExecutionState(EXECUTION_STATE.ES_CONTINUOUS Or EXECUTION_STATE.ES_SYSTEM_REQUIRED)

            'サウンド効果無効
            DisableNavigationSound(True)

            'データベーステーブル確認
            Call DBManager.CheckCreateTable()

            '画面サイズチェック
            Dim ScreenDisplay As Size = SystemInformation.PrimaryMonitorSize
            ' Both dimensions must meet the minimum, so a wide but short screen still fails.
            If ScreenDisplay.Width < MONITOR_SIZE_W OrElse ScreenDisplay.Height < MONITOR_SIZE_H Then
                MsgBoxTop(
                    "モニタの解像度を" & MONITOR_SIZE_W.ToString() & " X " & MONITOR_SIZE_H.ToString() & "以上に設定してください。" & ControlChars.Cr &
                    "解像度が必要な条件を満たさない場合はご利用できません。",
                    APP_TITLE,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation,
                    MessageBoxDefaultButton.Button1)
                ' After the display settings panel opens, End stops the process immediately
                ' without running Finally blocks.
                Process.Start("desk.cpl")
                End
            End If

            'ネットワークチェック
            If Not System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
                MsgBoxTop("ネットワークに接続されていません。" & ControlChars.Cr &
                    "ネットワークの接続を確認してください。" & ControlChars.Cr &
                    "確認後に、再度、ソフトをご起動してください。",
                    APP_TITLE,
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation,
                    MessageBoxDefaultButton.Button1)
                LogCom.LogFileWrite("ネットワークに接続されていません。")
                End
            End If

            'データベースとの通信用の初期処理を実行（初回アクセスに時間がかかるため事前実施）
            Await BoatRaceDataAccess.WarmUpAsync()


            ' The notice dialog appears only if at least one of the two notice strings is
            ' non-empty.
            If StartupCommonNotice <> "" OrElse StartupIndividualNotice <> "" Then
                ' お知らせ表示
                Using informationFrm As New InformationForm()
                    ' オーナー（親フォーム）を指定してModalダイアログとして開く
                    informationFrm.ShowDialog(Me)
                End Using
            End If

            LblMsg.Text = "データ取得中・・・"
            LblMsg.Refresh()
            ' This one year-month-day string is passed to the confirmation, the deadline update
            ' and MainForm, so all of them work on the same day.
            Dim dtString As String = Format(Now, "yyyyMMdd")
            Dim gd As New GetData
            Dim kcFrm As New Kcommon.ProgressForm1(APP_TITLE)
            Try
                kcFrm.Show(Me)
                kcFrm.Refresh()
                Try
                    ' バックグラウンドでデータ確認処理を実行
                    Await Task.Run(Async Function()
                                       ' The null-conditional call skips reporting when Progress
                                       ' is Nothing.
                                       kcFrm.Progress?.Report(New Kcommon.ProgressInfo("データの確認中・・・"))
                                       ' The short delays give the progress window time to show
                                       ' each message.
                                       Await Task.Delay(50)
                                       ' gd.ConfirmData()がモーダルなので別スレッド実行が必要
                                       Await gd.ConfirmData(dtString)
                                       gd.UpdateDeadLineTimeShoriStart(dtString)
                                       kcFrm.Progress?.Report(New Kcommon.ProgressInfo())
                                       Await Task.Delay(50)
                                   End Function
                    )
                Catch ex As Exception
                    ' A failure is only logged, and startup still goes on to open MainForm.
                    LogCom.LogFileWrite("起動時のデータ取得に失敗しました：" & ex.Message)
                End Try
            Finally
                ' The progress window is disposed whether or not the background task succeeded.
                kcFrm.Dispose()
            End Try


            LblMsg.Text = "起動処理中・・・"
            LblMsg.Refresh()
            ' The first message is replaced at once, so it shows only for a moment.
            LblMsg.Text = "開催情報を準備中…"
            LblMsg.Refresh()
            mainFrm = New MainForm(dtString)


            Try
                ' The splash stays visible while PrepareStartup runs. ShowDialog then blocks until
                ' the main form closes.
                mainFrm.PrepareStartup()
                Hide()
                mainFrm.ShowDialog()
            Finally
                mainFrm.Dispose()
            End Try


        Catch ex As Exception
            MsgBoxTop(ex.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' This runs on every path except the two End exits and raises FormClosing, which
            ' resets the execution state.
            Close()
        End Try
    End Sub

End Class
