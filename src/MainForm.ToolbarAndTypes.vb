' Handles the form's toolbar and menu actions (opening the log folder, shutting down the betting
' driver on close, database maintenance, choosing a race date or date range, refreshing data,
' switching the automatic mode) and declares the nested types behind the race grid. In automatic
' modes 0 and 2 every handler runs the same single-date chain for _Kaisaibi: ConfirmData,
' ReadKaisaiJyo, then GetKikan and GetMaxYoseiki, retrying with GetBFKikan when the maximum is
' zero. Mode 1 works on the _KaisaibiF to _KaisaibiT range and calls InitAllKaijyoOpen instead.
' The combo's SelectedIndex decides which branch each handler takes.
Imports BoatRaceCom
Imports C1.Win.C1FlexGrid

Partial Class MainForm
  Inherits Form

  ''' <summary>
  ''' ログフォルダを開く
  ''' </summary>
  Private Sub ToolStripMenuItemLog_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemLog.Click
    Try
      Dim logDirPath As String = LogCom.GetLogDirPath()
      ' A missing folder gets a message instead of an opener failure.
      If Not My.Computer.FileSystem.DirectoryExists(logDirPath) Then
        MsgBoxTop("データフォルダがありません。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
      Else
        ' The desktop's opener, as for the web pages: Mono's Process.Start of a folder fails.
        WebCom.WebNavigate1(logDirPath)
      End If
    Catch ex As Exception
      Exception_Shori(ex)
    End Try
  End Sub

  ''' <summary>
  ''' フォーム終了
  ''' </summary>
  Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Try
      ' Any exception from DriverEnd is caught and ignored, so the form closes whatever the driver
      ' does.
      BoatRaceBet.DriverEnd()
    Catch ex As Exception
    End Try
  End Sub

  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
  End Sub

  ''' <summary>
  ''' 出走表情報
  ''' </summary>
  Private Structure RaceInfoStruct
    '開催場コード
    Public kaijyoNo As String
    '開催場名
    Public kaijyoName As String
    '表示タイトル
    Public title As String
    '日次コード
    Public nichime As String
    '日次文字列(略)
    Public nichimeMoji As String
    'レース番号
    Public raceNo As String
    'レース名
    Public raceName As String
    '電話投票締切時分
    Public denwaShimekiri As String
    '電話投票締切時分(文字)
    Public denwaShimekiriMoji As String
    '得点記入順序
    Public autoSelect As Integer
    '近況全国勝率順
    Public kinkyoZenkokuShoritsuJyuni As String
    '機別勝率順
    Public kibetsuZenkokuShoritsuJyuni As String
    '能力指数順
    Public noryokuShisuJyuni As String
    'Ａ１順
    Public noryokuChiAJyuni As String
    'Ａ２順
    Public noryokuChiBJyuni As String
    ''' <summary>
    ''' A VBFixedArray bound of 6 means indexes 0 to 6, seven entries; a new structure holds Nothing
    ''' here until Initialize is called.
    ''' </summary>
    <VBFixedArray(6)> Public ShussoHyoInfo() As ShussoHyoInfoStruct

    Public Sub Initialize()
      ' ReDim gives the array indexes 0 to 6 and resets every entry; call it before reading
      ' ShussoHyoInfo.
      ReDim ShussoHyoInfo(6)
    End Sub
  End Structure

  Private Class RaceListGrid
    Inherits C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' The callback gets True for Tab and False for Shift+Tab, and returns True when it has moved
    ''' the focus itself.
    ''' </summary>
    Public Property MoveTabFocus As Func(Of Boolean, Boolean)

    ''' <summary>
    ''' Tabキーのデフォルトの動作をオーバーライド
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
      ' Only a plain Tab or Shift+Tab is intercepted: with Ctrl or Alt held, with no callback, or
      ' when the callback returns False, the grid's own Tab handling runs. For Shift+Tab, keyData
      ' And Shift is nonzero, so the callback is passed False.
      If (keyData And Keys.KeyCode) = Keys.Tab AndAlso (keyData And (Keys.Control Or Keys.Alt)) = 0 AndAlso MoveTabFocus IsNot Nothing AndAlso MoveTabFocus(
                (keyData And Keys.Shift) = 0
            ) Then Return True
      '通常のキーの動作
      Return MyBase.ProcessDialogKey(keyData)
    End Function

  End Class

  Private Enum RaceCellKind
    Caption = 0
    Link = 1
    [CheckBox] = 2
  End Enum

  ''' <summary>
  ''' Display model for one grid cell: text and colors default to the system control colors, and
  ''' Venue and Race identify the race the cell belongs to.
  ''' </summary>
  Private Class RaceCell

    Public Property Text As String = ""
    Public Property ForeColor As Color = System.Drawing.SystemColors.ControlText
    Public Property BackColor As Color = System.Drawing.SystemColors.Control

    Public Property Enabled As Boolean = True

    Public Property Kind As RaceCellKind
    Public Property Venue As Integer
    Public Property Race As Integer

    Public Event CheckStateChanged As EventHandler
    Private state As CheckState
    Public Property CheckState As CheckState
      Get
        Return state
      End Get
      Set
        ' The event fires only on a real change, so setting the current state again raises
        ' nothing.
        If state <> Value Then
          state = Value
          RaiseEvent CheckStateChanged(Me, EventArgs.Empty)
        End If
      End Set
    End Property

  End Class

  ''' <summary>
  ''' データベースメンテナンス
  ''' </summary>
  Private Async Sub ToolStripButtonDataBaseMaintenance_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDataBaseMaintenance.Click
    Try
      Using wrkForm As New DataBaseMaintenanceForm()
        If wrkForm.ShowDialog() = DialogResult.OK Then

          '自動モード ｲﾝﾃﾞｯｸｽ
          Select Case Me.ToolStripComboBoxAutoMode.SelectedIndex
            ' Indexes 0 and 2 share the single-date flow; index 1 is range mode.
            Case 0, 2
              'データの確認・読込
              cmdOsusumeCheckON.Visible = True
              Await GetData.ConfirmData(_Kaisaibi)

              '開催場一覧
              ReadKaisaiJyo(_Kaisaibi)

              _Kikan = GetData.GetKikan(_Kaisaibi)
              _MaxYoseiki = GetMaxYoseiki(_Kikan)
              ' A zero maximum from GetKikan's period triggers a second try with the period from
              ' GetBFKikan; if that is also zero, _MaxYoseiki stays 0.
              If _MaxYoseiki = 0 Then
                _Kikan = GetData.GetBFKikan(_Kaisaibi)
                _MaxYoseiki = GetMaxYoseiki(_Kikan)
              End If

            Case 1
              cmdOsusumeCheckON.Visible = False
              InitAllKaijyoOpen()
          End Select

        End If
      End Using

      ' Lets queued window messages run before the handler returns.
      Application.DoEvents()

    Catch ex As Exception
      Exception_Shori(ex)
    End Try
  End Sub

  ''' <summary>
  ''' 開催日の選択
  ''' </summary>
  Private Async Sub ToolStripButtonDate_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDate.Click
    Try

      '自動モード ｲﾝﾃﾞｯｸｽ
      Select Case Me.ToolStripComboBoxAutoMode.SelectedIndex
        Case 0, 2
          Using wrkForm As New SelectKaisaibiForm(_Kaisaibi)
          If wrkForm.ShowDialog(Me) = DialogResult.OK Then
            Dim nKaisaibi As String = wrkForm.GetKaisaiDate()
            ' An empty result or the date already shown leaves all state unchanged and skips the
            ' reload.
            If nKaisaibi <> "" Then
              If _Kaisaibi <> nKaisaibi Then
                _Kaisaibi = nKaisaibi
                ' Mid is 1-based: characters 1–4, 5–6 and 7–8 of the yyyyMMdd string become the
                ' year, month and day parts of the label.
                Me.ToolStripButtonDate.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日"

                'データの確認・読込
                Await GetData.ConfirmData(_Kaisaibi)

                '開催場一覧
                ReadKaisaiJyo(_Kaisaibi)

                _Kikan = GetData.GetKikan(_Kaisaibi)
                _MaxYoseiki = GetMaxYoseiki(_Kikan)
                If _MaxYoseiki = 0 Then
                  _Kikan = GetData.GetBFKikan(_Kaisaibi)
                  _MaxYoseiki = GetMaxYoseiki(_Kikan)
                End If
              End If
            End If

          End If
          ' ShowDialog does not dispose the form, so Using disposes it, also when the load throws.
          End Using

        Case 1
          ' In range mode the dialog starts from the current range, and the new range is kept only
          ' when the user confirms with OK.
          Dim wrkForm As New SelectKaisaibiKikanForm(_KaisaibiF, _KaisaibiT)
          If wrkForm.ShowDialog(Me) = DialogResult.OK Then
            _KaisaibiF = wrkForm.GetKaisaiDateF()
            _KaisaibiT = wrkForm.GetKaisaiDateT()

            ' Both ends of the range are written to the current user's registry before the label
            ' and venues are updated.
            RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "KaisaibiF", _KaisaibiF)
            RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "KaisaibiT", _KaisaibiT)

            Me.ToolStripButtonDate.Text = Mid(_KaisaibiF, 1, 4) & "年" & Mid(_KaisaibiF, 5, 2) & "月" & Mid(_KaisaibiF, 7, 2) & "日 ～ " & Mid(_KaisaibiT, 1, 4) & "年" & Mid(_KaisaibiT, 5, 2) & "月" & Mid(_KaisaibiT, 7, 2) & "日"
            InitAllKaijyoOpen()
          End If
          wrkForm.Dispose()
          wrkForm = Nothing
      End Select

    Catch ex As Exception
      Exception_Shori(ex)
    End Try
  End Sub

  ''' <summary>
  ''' データの確認
  ''' </summary>
  Private Async Sub ToolStripButtonCheck_Click(sender As Object, e As EventArgs) Handles ToolStripButtonCheck.Click
    Try

      'データの更新
      Await GetData.FantechoDL(GetData.GetKikan(_Kaisaibi))
      Await GetData.BangumiDL(_Kaisaibi)

      'データの確認・読込
      ReadKaisaiJyo(_Kaisaibi)
      _Kikan = GetData.GetKikan(_Kaisaibi)
      _MaxYoseiki = GetMaxYoseiki(_Kikan)
      If _MaxYoseiki = 0 Then
        _Kikan = GetData.GetBFKikan(_Kaisaibi)
        _MaxYoseiki = GetMaxYoseiki(_Kikan)
      End If

    Catch ex As Exception
      Exception_Shori(ex)
    End Try
  End Sub

  ''' <summary>
  ''' 自動選択モードの変更
  ''' </summary>
  Private Async Sub ToolStripComboBoxAutoMode_SelectedIndexChanged(sender As Object, e As EventArgs)
    Try
      '自動モード ｲﾝﾃﾞｯｸｽ
      Select Case Me.ToolStripComboBoxAutoMode.SelectedIndex
        Case 0, 2
          ' Switching back to a single-date mode reloads everything for the stored _Kaisaibi, even
          ' if it has not changed.
          Me.ToolStripButtonDate.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日"
          cmdOsusumeCheckON.Visible = True

          'データの確認・読込
          Await GetData.ConfirmData(_Kaisaibi)

          '開催場一覧
          ReadKaisaiJyo(_Kaisaibi)

          _Kikan = GetData.GetKikan(_Kaisaibi)
          _MaxYoseiki = GetMaxYoseiki(_Kikan)
          If _MaxYoseiki = 0 Then
            _Kikan = GetData.GetBFKikan(_Kaisaibi)
            _MaxYoseiki = GetMaxYoseiki(_Kikan)
          End If

        Case 1
          ' The label is built from the range already in memory; nothing is read back from the
          ' registry here.
          Me.ToolStripButtonDate.Text = Mid(_KaisaibiF, 1, 4) & "年" & Mid(_KaisaibiF, 5, 2) & "月" & Mid(_KaisaibiF, 7, 2) & "日～" & Mid(_KaisaibiT, 1, 4) & "年" & Mid(_KaisaibiT, 5, 2) & "月" & Mid(_KaisaibiT, 7, 2) & "日"
          cmdOsusumeCheckON.Visible = False
          InitAllKaijyoOpen()

      End Select
    Catch ex As Exception
      Exception_Shori(ex)
    End Try
  End Sub

End Class
