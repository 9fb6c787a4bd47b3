Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        cmdAllCheckON = New Button()
        cmdAllCheckOFF = New Button()
        ToolStrip1 = New ToolStrip()
        ContextMenuStrip1 = New ContextMenuStrip(components)
        ToolStripMenuItemLog = New ToolStripMenuItem()
        ToolStripButtonLoginSet = New ToolStripButton()
        ToolStripSeparator101 = New ToolStripSeparator()
        ToolStripButtonClose = New ToolStripButton()
        ToolStripButtonDataBaseMaintenance = New ToolStripButton()
        ToolStripSeparator102 = New ToolStripSeparator()
        ToolStripButtonOfficialHp = New ToolStripButton()
        ToolStripSeparator103 = New ToolStripSeparator()
        ToolStripButtonMessage = New ToolStripButton()
        ToolStripButtonTokusenMessage1 = New ToolStripButton()
        ToolStripButtonTokusenMessage2 = New ToolStripButton()
        ToolStripSeparator104 = New ToolStripSeparator()
        ToolStripButtonDataExport = New ToolStripButton()
        ToolStripSeparator105 = New ToolStripSeparator()
        ToolStripButtonDataImport = New ToolStripButton()
        ToolStrip2 = New ToolStrip()
        ToolStripButtonCheck = New ToolStripButton()
        ToolStripSeparator106 = New ToolStripSeparator()
        ToolStripButtonAutoStart = New ToolStripButton()
        ToolStripButtonDate = New ToolStripButton()
        ToolStripComboBoxAutoMode = New ToolStripComboBox()
        ToolStripButtonNyuShukkinZandaka = New ToolStripButton()
        ToolStripSeparator107 = New ToolStripSeparator()
        ToolStripButtonNyukinYoyaku = New ToolStripButton()
        ToolStripSeparator108 = New ToolStripSeparator()
        ToolStripButtonShushi = New ToolStripButton()
        ToolStripSeparator109 = New ToolStripSeparator()
        cmdOsusumeCheckON = New Button()
        cmdAutoSet = New Button()
        cmdMailSet = New Button()
        lblAutoSetMsg = New Label()
        ToolStrip1.SuspendLayout()
        ContextMenuStrip1.SuspendLayout()
        ToolStrip2.SuspendLayout()
        SuspendLayout()
        ' 
        ' cmdAllCheckON
        ' 
        cmdAllCheckON.BackColor = SystemColors.Control
        cmdAllCheckON.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        cmdAllCheckON.Location = New Point(14, 75)
        cmdAllCheckON.Name = "cmdAllCheckON"
        cmdAllCheckON.Size = New Size(60, 25)
        cmdAllCheckON.TabIndex = 0
        cmdAllCheckON.Text = "全ON"
        cmdAllCheckON.UseVisualStyleBackColor = False
        ' 
        ' cmdAllCheckOFF
        ' 
        cmdAllCheckOFF.BackColor = SystemColors.Control
        cmdAllCheckOFF.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        cmdAllCheckOFF.Location = New Point(78, 75)
        cmdAllCheckOFF.Name = "cmdAllCheckOFF"
        cmdAllCheckOFF.Size = New Size(60, 25)
        cmdAllCheckOFF.TabIndex = 1
        cmdAllCheckOFF.Text = "全OFF"
        cmdAllCheckOFF.UseVisualStyleBackColor = False
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.ContextMenuStrip = ContextMenuStrip1
        ToolStrip1.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolStripButtonLoginSet, ToolStripSeparator101, ToolStripButtonClose, ToolStripButtonDataBaseMaintenance, ToolStripSeparator102, ToolStripButtonOfficialHp, ToolStripSeparator103, ToolStripButtonMessage, ToolStripButtonTokusenMessage1, ToolStripButtonTokusenMessage2, ToolStripSeparator104, ToolStripButtonDataExport, ToolStripSeparator105, ToolStripButtonDataImport})
        ToolStrip1.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Padding = New Padding(0)
        ToolStrip1.RenderMode = ToolStripRenderMode.Professional
        ToolStrip1.Size = New Size(1004, 33)
        ToolStrip1.TabIndex = 1285
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' ContextMenuStrip1
        ' 
        ContextMenuStrip1.Items.AddRange(New ToolStripItem() {ToolStripMenuItemLog})
        ContextMenuStrip1.Name = "ContextMenuStrip1"
        ContextMenuStrip1.Size = New Size(93, 26)
        ' 
        ' ToolStripMenuItemLog
        ' 
        ToolStripMenuItemLog.Name = "ToolStripMenuItemLog"
        ToolStripMenuItemLog.Size = New Size(92, 22)
        ToolStripMenuItemLog.Text = "ログ"
        ' 
        ' ToolStripButtonLoginSet
        ' 
        ToolStripButtonLoginSet.Image = CType(resources.GetObject("ToolStripButtonLoginSet.Image"), Image)
        ToolStripButtonLoginSet.ImageTransparentColor = Color.Magenta
        ToolStripButtonLoginSet.Name = "ToolStripButtonLoginSet"
        ToolStripButtonLoginSet.Padding = New Padding(5)
        ToolStripButtonLoginSet.Size = New Size(121, 30)
        ToolStripButtonLoginSet.Text = "ログイン情報"
        ' 
        ' ToolStripSeparator101
        ' 
        ToolStripSeparator101.Name = "ToolStripSeparator101"
        ToolStripSeparator101.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonClose
        ' 
        ToolStripButtonClose.Alignment = ToolStripItemAlignment.Right
        ToolStripButtonClose.Image = CType(resources.GetObject("ToolStripButtonClose.Image"), Image)
        ToolStripButtonClose.ImageTransparentColor = Color.Magenta
        ToolStripButtonClose.Name = "ToolStripButtonClose"
        ToolStripButtonClose.Padding = New Padding(5)
        ToolStripButtonClose.Size = New Size(65, 30)
        ToolStripButtonClose.Text = "終了"
        ' 
        ' ToolStripButtonDataBaseMaintenance
        ' 
        ToolStripButtonDataBaseMaintenance.Image = CType(resources.GetObject("ToolStripButtonDataBaseMaintenance.Image"), Image)
        ToolStripButtonDataBaseMaintenance.ImageTransparentColor = Color.Magenta
        ToolStripButtonDataBaseMaintenance.Name = "ToolStripButtonDataBaseMaintenance"
        ToolStripButtonDataBaseMaintenance.Padding = New Padding(5)
        ToolStripButtonDataBaseMaintenance.Size = New Size(121, 30)
        ToolStripButtonDataBaseMaintenance.Text = "データベース"
        ' 
        ' ToolStripSeparator102
        ' 
        ToolStripSeparator102.Name = "ToolStripSeparator102"
        ToolStripSeparator102.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonOfficialHp
        ' 
        ToolStripButtonOfficialHp.Image = CType(resources.GetObject("ToolStripButtonOfficialHp.Image"), Image)
        ToolStripButtonOfficialHp.ImageTransparentColor = Color.Magenta
        ToolStripButtonOfficialHp.Name = "ToolStripButtonOfficialHp"
        ToolStripButtonOfficialHp.Padding = New Padding(5)
        ToolStripButtonOfficialHp.Size = New Size(163, 30)
        ToolStripButtonOfficialHp.Text = "オフィシャルサイト"
        ' 
        ' ToolStripSeparator103
        ' 
        ToolStripSeparator103.Name = "ToolStripSeparator103"
        ToolStripSeparator103.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonMessage
        ' 
        ToolStripButtonMessage.Image = CType(resources.GetObject("ToolStripButtonMessage.Image"), Image)
        ToolStripButtonMessage.ImageTransparentColor = Color.Magenta
        ToolStripButtonMessage.Name = "ToolStripButtonMessage"
        ToolStripButtonMessage.Padding = New Padding(5)
        ToolStripButtonMessage.Size = New Size(93, 30)
        ToolStripButtonMessage.Text = "お知らせ"
        ' 
        ' ToolStripButtonTokusenMessage1
        ' 
        ToolStripButtonTokusenMessage1.Image = CType(resources.GetObject("ToolStripButtonTokusenMessage1.Image"), Image)
        ToolStripButtonTokusenMessage1.ImageTransparentColor = Color.Magenta
        ToolStripButtonTokusenMessage1.Name = "ToolStripButtonTokusenMessage1"
        ToolStripButtonTokusenMessage1.Padding = New Padding(5)
        ToolStripButtonTokusenMessage1.Size = New Size(79, 30)
        ToolStripButtonTokusenMessage1.Text = "情報１"
        ' 
        ' ToolStripButtonTokusenMessage2
        ' 
        ToolStripButtonTokusenMessage2.Image = CType(resources.GetObject("ToolStripButtonTokusenMessage2.Image"), Image)
        ToolStripButtonTokusenMessage2.ImageTransparentColor = Color.Magenta
        ToolStripButtonTokusenMessage2.Name = "ToolStripButtonTokusenMessage2"
        ToolStripButtonTokusenMessage2.Padding = New Padding(5)
        ToolStripButtonTokusenMessage2.Size = New Size(79, 30)
        ToolStripButtonTokusenMessage2.Text = "情報２"
        ' 
        ' ToolStripSeparator104
        ' 
        ToolStripSeparator104.Name = "ToolStripSeparator104"
        ToolStripSeparator104.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonDataExport
        ' 
        ToolStripButtonDataExport.Image = CType(resources.GetObject("ToolStripButtonDataExport.Image"), Image)
        ToolStripButtonDataExport.ImageTransparentColor = Color.Magenta
        ToolStripButtonDataExport.Name = "ToolStripButtonDataExport"
        ToolStripButtonDataExport.Padding = New Padding(5)
        ToolStripButtonDataExport.Size = New Size(107, 30)
        ToolStripButtonDataExport.Text = "データ出力"
        ' 
        ' ToolStripSeparator105
        ' 
        ToolStripSeparator105.Name = "ToolStripSeparator105"
        ToolStripSeparator105.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonDataImport
        ' 
        ToolStripButtonDataImport.Image = CType(resources.GetObject("ToolStripButtonDataImport.Image"), Image)
        ToolStripButtonDataImport.ImageTransparentColor = Color.Magenta
        ToolStripButtonDataImport.Name = "ToolStripButtonDataImport"
        ToolStripButtonDataImport.Padding = New Padding(5)
        ToolStripButtonDataImport.Size = New Size(107, 30)
        ToolStripButtonDataImport.Text = "データ取込"
        ' 
        ' ToolStrip2
        ' 
        ToolStrip2.AutoSize = False
        ToolStrip2.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        ToolStrip2.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip2.Items.AddRange(New ToolStripItem() {ToolStripButtonCheck, ToolStripSeparator106, ToolStripButtonAutoStart, ToolStripButtonDate, ToolStripComboBoxAutoMode, ToolStripButtonNyuShukkinZandaka, ToolStripSeparator107, ToolStripButtonNyukinYoyaku, ToolStripSeparator108, ToolStripButtonShushi, ToolStripSeparator109})
        ToolStrip2.Location = New Point(0, 33)
        ToolStrip2.Name = "ToolStrip2"
        ToolStrip2.Padding = New Padding(0)
        ToolStrip2.RenderMode = ToolStripRenderMode.System
        ToolStrip2.Size = New Size(1004, 33)
        ToolStrip2.TabIndex = 1286
        ToolStrip2.Text = "ToolStrip2"
        ' 
        ' ToolStripButtonCheck
        ' 
        ToolStripButtonCheck.Image = CType(resources.GetObject("ToolStripButtonCheck.Image"), Image)
        ToolStripButtonCheck.ImageTransparentColor = Color.Magenta
        ToolStripButtonCheck.Name = "ToolStripButtonCheck"
        ToolStripButtonCheck.Padding = New Padding(5)
        ToolStripButtonCheck.Size = New Size(135, 30)
        ToolStripButtonCheck.Text = "番組表の再取得"
        ' 
        ' ToolStripSeparator106
        ' 
        ToolStripSeparator106.Name = "ToolStripSeparator106"
        ToolStripSeparator106.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonAutoStart
        ' 
        ToolStripButtonAutoStart.Alignment = ToolStripItemAlignment.Right
        ToolStripButtonAutoStart.Image = CType(resources.GetObject("ToolStripButtonAutoStart.Image"), Image)
        ToolStripButtonAutoStart.ImageTransparentColor = Color.Magenta
        ToolStripButtonAutoStart.Name = "ToolStripButtonAutoStart"
        ToolStripButtonAutoStart.Padding = New Padding(5)
        ToolStripButtonAutoStart.Size = New Size(93, 30)
        ToolStripButtonAutoStart.Text = "運転開始"
        ' 
        ' ToolStripButtonDate
        ' 
        ToolStripButtonDate.Alignment = ToolStripItemAlignment.Right
        ToolStripButtonDate.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        ToolStripButtonDate.Image = CType(resources.GetObject("ToolStripButtonDate.Image"), Image)
        ToolStripButtonDate.ImageTransparentColor = Color.Magenta
        ToolStripButtonDate.Name = "ToolStripButtonDate"
        ToolStripButtonDate.Padding = New Padding(5)
        ToolStripButtonDate.Size = New Size(135, 30)
        ToolStripButtonDate.Text = "9999年99月99日"
        ' 
        ' ToolStripComboBoxAutoMode
        ' 
        ToolStripComboBoxAutoMode.Alignment = ToolStripItemAlignment.Right
        ToolStripComboBoxAutoMode.AutoSize = False
        ToolStripComboBoxAutoMode.BackColor = Color.White
        ToolStripComboBoxAutoMode.DropDownStyle = ComboBoxStyle.DropDownList
        ToolStripComboBoxAutoMode.DropDownWidth = 150
        ToolStripComboBoxAutoMode.FlatStyle = FlatStyle.System
        ToolStripComboBoxAutoMode.Font = New Font("ＭＳ ゴシック", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        ToolStripComboBoxAutoMode.Items.AddRange(New Object() {"●●●●●●●●●●●●"})
        ToolStripComboBoxAutoMode.Margin = New Padding(0)
        ToolStripComboBoxAutoMode.Name = "ToolStripComboBoxAutoMode"
        ToolStripComboBoxAutoMode.Size = New Size(150, 20)
        ' 
        ' ToolStripButtonNyuShukkinZandaka
        ' 
        ToolStripButtonNyuShukkinZandaka.Image = CType(resources.GetObject("ToolStripButtonNyuShukkinZandaka.Image"), Image)
        ToolStripButtonNyuShukkinZandaka.ImageTransparentColor = Color.Magenta
        ToolStripButtonNyuShukkinZandaka.Name = "ToolStripButtonNyuShukkinZandaka"
        ToolStripButtonNyuShukkinZandaka.Padding = New Padding(5)
        ToolStripButtonNyuShukkinZandaka.Size = New Size(135, 30)
        ToolStripButtonNyuShukkinZandaka.Text = "入出金残高照会"
        ' 
        ' ToolStripSeparator107
        ' 
        ToolStripSeparator107.Name = "ToolStripSeparator107"
        ToolStripSeparator107.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonNyukinYoyaku
        ' 
        ToolStripButtonNyukinYoyaku.Image = CType(resources.GetObject("ToolStripButtonNyukinYoyaku.Image"), Image)
        ToolStripButtonNyukinYoyaku.ImageTransparentColor = Color.Magenta
        ToolStripButtonNyukinYoyaku.Name = "ToolStripButtonNyukinYoyaku"
        ToolStripButtonNyukinYoyaku.Padding = New Padding(5)
        ToolStripButtonNyukinYoyaku.Size = New Size(121, 30)
        ToolStripButtonNyukinYoyaku.Text = "自動入金予約"
        ' 
        ' ToolStripSeparator108
        ' 
        ToolStripSeparator108.Name = "ToolStripSeparator108"
        ToolStripSeparator108.Size = New Size(6, 33)
        ' 
        ' ToolStripButtonShushi
        ' 
        ToolStripButtonShushi.Image = CType(resources.GetObject("ToolStripButtonShushi.Image"), Image)
        ToolStripButtonShushi.ImageTransparentColor = Color.Magenta
        ToolStripButtonShushi.Name = "ToolStripButtonShushi"
        ToolStripButtonShushi.Padding = New Padding(5)
        ToolStripButtonShushi.Size = New Size(79, 30)
        ToolStripButtonShushi.Text = "収支表"
        ' 
        ' ToolStripSeparator109
        ' 
        ToolStripSeparator109.Name = "ToolStripSeparator109"
        ToolStripSeparator109.Size = New Size(6, 33)
        ' 
        ' cmdOsusumeCheckON
        ' 
        cmdOsusumeCheckON.BackColor = SystemColors.Control
        cmdOsusumeCheckON.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        cmdOsusumeCheckON.Location = New Point(144, 75)
        cmdOsusumeCheckON.Name = "cmdOsusumeCheckON"
        cmdOsusumeCheckON.Size = New Size(187, 25)
        cmdOsusumeCheckON.TabIndex = 1383
        cmdOsusumeCheckON.Text = "お勧めコース取り"
        cmdOsusumeCheckON.UseVisualStyleBackColor = False
        ' 
        ' cmdAutoSet
        ' 
        cmdAutoSet.BackColor = SystemColors.Control
        cmdAutoSet.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        cmdAutoSet.ImageAlign = ContentAlignment.BottomLeft
        cmdAutoSet.Location = New Point(751, 75)
        cmdAutoSet.Name = "cmdAutoSet"
        cmdAutoSet.Size = New Size(50, 25)
        cmdAutoSet.TabIndex = 1384
        cmdAutoSet.Text = "変更"
        cmdAutoSet.UseVisualStyleBackColor = False
        ' 
        ' cmdMailSet
        ' 
        cmdMailSet.BackColor = SystemColors.Control
        cmdMailSet.Font = New Font("ＭＳ ゴシック", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        cmdMailSet.ImageAlign = ContentAlignment.BottomLeft
        cmdMailSet.Location = New Point(807, 75)
        cmdMailSet.Name = "cmdMailSet"
        cmdMailSet.Size = New Size(185, 25)
        cmdMailSet.TabIndex = 1385
        cmdMailSet.Text = "お知らせメール機能設定"
        cmdMailSet.UseVisualStyleBackColor = False
        ' 
        ' lblAutoSetMsg
        ' 
        lblAutoSetMsg.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        lblAutoSetMsg.BackColor = Color.Transparent
        lblAutoSetMsg.Font = New Font("ＭＳ ゴシック", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(128))
        lblAutoSetMsg.ForeColor = Color.Purple
        lblAutoSetMsg.ImageAlign = ContentAlignment.MiddleRight
        lblAutoSetMsg.Location = New Point(443, 75)
        lblAutoSetMsg.Name = "lblAutoSetMsg"
        lblAutoSetMsg.Size = New Size(308, 25)
        lblAutoSetMsg.TabIndex = 1386
        lblAutoSetMsg.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' MainForm
        ' 
        AutoScaleMode = AutoScaleMode.None
        BackColor = SystemColors.Control
        ClientSize = New Size(1004, 682)
        Controls.Add(lblAutoSetMsg)
        Controls.Add(cmdMailSet)
        Controls.Add(cmdAutoSet)
        Controls.Add(cmdOsusumeCheckON)
        Controls.Add(ToolStrip2)
        Controls.Add(ToolStrip1)
        Controls.Add(cmdAllCheckOFF)
        Controls.Add(cmdAllCheckON)
        Cursor = Cursors.Default
        DoubleBuffered = True
        Font = New Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(128))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        Name = "MainForm"
        RightToLeft = RightToLeft.No
        StartPosition = FormStartPosition.CenterScreen
        Text = "メイン画面"
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ContextMenuStrip1.ResumeLayout(False)
        ToolStrip2.ResumeLayout(False)
        ToolStrip2.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents cmdAllCheckON As Button
    Friend WithEvents cmdAllCheckOFF As Button
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripButtonLoginSet As ToolStripButton
    Friend WithEvents ToolStripSeparator103 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator102 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator101 As ToolStripSeparator
    Friend WithEvents ToolStripButtonClose As ToolStripButton
    Friend WithEvents ToolStripButtonDataBaseMaintenance As ToolStripButton
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ToolStripButtonDate As ToolStripButton
    Friend WithEvents ToolStripComboBoxAutoMode As ToolStripComboBox
End Class
