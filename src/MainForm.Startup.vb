' Builds the main form and prepares it for its first run. The constructor fills the controls from
' per-user registry values: toolbar button visibility, the auto-mode choice, the plan label and a
' stored date range. The selected mode decides how the date button is labelled. PrepareStartup
' must run after the constructor: for the chosen mode it loads venue and period data, then
' attaches the mode combo's change handler.
Imports BoatRaceCom

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private GetData As New GetData

    Private FONT_FAMILY_TOP_TITLE As String = "ＭＳ ゴシック"
    Private FONT_SIZE_TOP_TITLE As Single = 9
    Private FONT_STYLE_TOP_TITLE As FontStyle = FontStyle.Regular  '//標準
    Private ReadOnly raceTabStops As New List(Of Point)
    Private ReadOnly raceImages As New Dictionary(Of String, Bitmap)

    Private MSG_OSUSUME_RACE_NASHI As String = "お勧めの該当レースはありません"

    Private OFFSET_TOP As Integer = 105
    Private OFFSET_LEFT As Integer = 5
    Private HEIGHT_CELL As Integer = 18
    Private HEIGHT_TITLE_CELL As Integer = 19
    Private HEIGHT_INTERVAL As Integer = 1
    Private HEIGHT_GROUP_INTERVAL As Integer = 1
    Private WIDTH_LBL_RACE As Integer = 19
    Private WIDTH_CHK_RACE As Integer = 60
    Private WIDTH_INTERVAL As Integer = 1
    Private WIDTH_GROUP_INTERVAL As Integer = 1

    Private BGCOLOR_ACTIVE As Color = Color.FromArgb(192, 192, 255)
    Private FRCOLOR_ACTIVE As Color = Color.White
    Private BGCOLOR_DEACTIVE As Color = SystemColors.Control
    Private FRCOLOR_DEACTIVE As Color = Color.Gray
    Private BGCOLOR_DEACTIVE_UNCHECK As Color = SystemColors.Control
    Private FRCOLOR_DEACTIVE_UNCHECK As Color = Color.Gray
    Private BGCOLOR_ACTIVE_UNCHECK As Color = Color.LemonChiffon
    Private FRCOLOR_ACTIVE_UNCHECK As Color = Color.Gray
    Private BGCOLOR_ACTIVE_CHECK As Color = Color.Gold
    Private FRCOLOR_ACTIVE_CHECK As Color = Color.Gray

    Public Sub New(pKaisaibi As String)

        MyBase.New() 'NOTE: コンストラクタ

        InitializeComponent()

        '開催日代入
        _Kaisaibi = pKaisaibi
        ' スタイルの統合
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)

        SetGamen_layout()


        Me.Icon = My.Resources.SoftIcon
        Me.BackgroundImage = My.Resources.FormBack

        Dim vBRCVer As String = BoatRaceBet.GetVersion
        ' The title joins the four parts of the application version with the version string
        ' returned by BoatRaceBet.GetVersion.
        Me.Text = APP_TITLE & " Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision & " BRC:" & vBRCVer

        ' Each button is shown only when its registry flag is exactly "1". A missing key falls
        ' back to "0", so the button stays hidden.
        If (RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataImport", "0") = "1") Then
            Me.ToolStripButtonDataImport.Visible = True
        Else
            Me.ToolStripButtonDataImport.Visible = False
        End If
        If (RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataExport", "0") = "1") Then
            Me.ToolStripButtonDataExport.Visible = True
        Else
            Me.ToolStripButtonDataExport.Visible = False
        End If

        With Me.ToolStripComboBoxAutoMode.Items
            .Clear()

            .Add("テストモード（単日）")
            .Add("テストモード（期間）")
            .Add("実践モード")
        End With

        ' Registry values "1" to "3" map to combo indices 0 to 2. Any other value leaves
        ' SelectedIndex at -1, so no branch below matches and the date button keeps its designer
        ' text.
        Select Case RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoMode", Auto.REG_INI_AUTOMODE)
            Case "1"
                Me.ToolStripComboBoxAutoMode.SelectedIndex = 0
            Case "2"
                Me.ToolStripComboBoxAutoMode.SelectedIndex = 1
            Case "3"
                Me.ToolStripComboBoxAutoMode.SelectedIndex = 2
        End Select

        If (RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "0") = "0") Then
            Me.lblAutoSetMsg.Text = "自動運転設定：自分で設定"
        Else
            Me.lblAutoSetMsg.Text = "自動運転設定：お勧め設定"
        End If


        ' Both ends of the range default to today's date as yyyyMMdd when the keys are absent.
        _KaisaibiF = RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "KaisaibiF", Format(Now(), "yyyyMMdd"))
        _KaisaibiT = RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "KaisaibiT", Format(Now(), "yyyyMMdd"))

        Select Case Me.ToolStripComboBoxAutoMode.SelectedIndex
            Case 0, 2
                ' Mid slices a yyyyMMdd string at positions 1 (four chars), 5 and 7 (two chars
                ' each) to insert the year, month and day markers.
                Me.ToolStripButtonDate.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日"
                Me.cmdOsusumeCheckON.Visible = True

            Case 1
                Me.ToolStripButtonDate.Text = Mid(_KaisaibiF, 1, 4) & "年" & Mid(_KaisaibiF, 5, 2) & "月" & Mid(_KaisaibiF, 7, 2) & "日" & _
                                        "～" & Mid(_KaisaibiT, 1, 4) & "年" & Mid(_KaisaibiT, 5, 2) & "月" & Mid(_KaisaibiT, 7, 2) & "日"

                Me.cmdOsusumeCheckON.Visible = False

        End Select
    End Sub

    ''' <summary>
    ''' 初期設定後の実行準備
    ''' </summary>
    Friend Sub PrepareStartup()
        ' Modes 0 and 2 work from the single date in _Kaisaibi. Mode 1 works from the date range,
        ' so it opens every venue instead.
        Select Case Me.ToolStripComboBoxAutoMode.SelectedIndex
            Case 0, 2
                ReadKaisaiJyo(_Kaisaibi)
                _Kikan = GetData.GetKikan(_Kaisaibi)
                _MaxYoseiki = GetMaxYoseiki(_Kikan)
                ' A result of 0 from the first period lookup triggers a retry with the period from
                ' GetBFKikan.
                If _MaxYoseiki = 0 Then
                    _Kikan = GetData.GetBFKikan(_Kaisaibi)
                    _MaxYoseiki = GetMaxYoseiki(_Kikan)
                End If

            Case 1
                InitAllKaijyoOpen()
        End Select
        ' データベースから読み込んだタイミングで ComboBo　には　SelectedIndexChangedイベントが追加される
        AddHandler ToolStripComboBoxAutoMode.SelectedIndexChanged, AddressOf ToolStripComboBoxAutoMode_SelectedIndexChanged
    End Sub

End Class
