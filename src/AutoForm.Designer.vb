<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoForm
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents cmdStop As System.Windows.Forms.Button
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	Friend WithEvents lblMode As System.Windows.Forms.Label
	Friend WithEvents lblSummary As System.Windows.Forms.Label
	Friend WithEvents lvwTohyo As System.Windows.Forms.ListView
	Friend WithEvents colKaisaibi As System.Windows.Forms.ColumnHeader
	Friend WithEvents colKaijyo As System.Windows.Forms.ColumnHeader
	Friend WithEvents colRace As System.Windows.Forms.ColumnHeader
	Friend WithEvents colKumiban As System.Windows.Forms.ColumnHeader
	Friend WithEvents colKingaku As System.Windows.Forms.ColumnHeader
	Friend WithEvents colHaraimodoshi As System.Windows.Forms.ColumnHeader
	Friend WithEvents lstLog As System.Windows.Forms.ListBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.cmdStop = New System.Windows.Forms.Button()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.lblMode = New System.Windows.Forms.Label()
		Me.lblSummary = New System.Windows.Forms.Label()
		Me.lvwTohyo = New System.Windows.Forms.ListView()
		Me.colKaisaibi = New System.Windows.Forms.ColumnHeader()
		Me.colKaijyo = New System.Windows.Forms.ColumnHeader()
		Me.colRace = New System.Windows.Forms.ColumnHeader()
		Me.colKumiban = New System.Windows.Forms.ColumnHeader()
		Me.colKingaku = New System.Windows.Forms.ColumnHeader()
		Me.colHaraimodoshi = New System.Windows.Forms.ColumnHeader()
		Me.lstLog = New System.Windows.Forms.ListBox()
		Me.SuspendLayout()
		'
		'cmdStop
		'
		Me.cmdStop.BackColor = System.Drawing.SystemColors.Control
		Me.cmdStop.Enabled = False
		Me.cmdStop.Location = New System.Drawing.Point(422, 432)
		Me.cmdStop.Name = "cmdStop"
		Me.cmdStop.Size = New System.Drawing.Size(80, 30)
		Me.cmdStop.TabIndex = 2
		Me.cmdStop.Text = "停止"
		Me.cmdStop.UseVisualStyleBackColor = True
		'
		'cmdClose
		'
		Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose.Enabled = False
		Me.cmdClose.Location = New System.Drawing.Point(508, 432)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(80, 30)
		Me.cmdClose.TabIndex = 3
		Me.cmdClose.Text = "閉じる"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'lblMode
		'
		Me.lblMode.Location = New System.Drawing.Point(12, 12)
		Me.lblMode.Name = "lblMode"
		Me.lblMode.Size = New System.Drawing.Size(576, 20)
		Me.lblMode.TabIndex = 4
		Me.lblMode.Text = "〇〇〇〇〇"
		'
		'lblSummary
		'
		Me.lblSummary.Location = New System.Drawing.Point(12, 404)
		Me.lblSummary.Name = "lblSummary"
		Me.lblSummary.Size = New System.Drawing.Size(576, 20)
		Me.lblSummary.TabIndex = 5
		Me.lblSummary.Text = ""
		'
		'lvwTohyo
		'
		Me.lvwTohyo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colKaisaibi, Me.colKaijyo, Me.colRace, Me.colKumiban, Me.colKingaku, Me.colHaraimodoshi})
		Me.lvwTohyo.FullRowSelect = True
		Me.lvwTohyo.GridLines = True
		Me.lvwTohyo.HideSelection = False
		Me.lvwTohyo.Location = New System.Drawing.Point(12, 38)
		Me.lvwTohyo.MultiSelect = False
		Me.lvwTohyo.Name = "lvwTohyo"
		Me.lvwTohyo.Size = New System.Drawing.Size(576, 240)
		Me.lvwTohyo.TabIndex = 0
		Me.lvwTohyo.UseCompatibleStateImageBehavior = False
		Me.lvwTohyo.View = System.Windows.Forms.View.Details
		'
		'colKaisaibi
		'
		Me.colKaisaibi.Text = "開催日"
		Me.colKaisaibi.Width = 90
		'
		'colKaijyo
		'
		Me.colKaijyo.Text = "開催場"
		Me.colKaijyo.Width = 80
		'
		'colRace
		'
		Me.colRace.Text = "レース"
		Me.colRace.Width = 60
		'
		'colKumiban
		'
		Me.colKumiban.Text = "買い目"
		Me.colKumiban.Width = 130
		'
		'colKingaku
		'
		Me.colKingaku.Text = "金額"
		Me.colKingaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colKingaku.Width = 90
		'
		'colHaraimodoshi
		'
		Me.colHaraimodoshi.Text = "払戻"
		Me.colHaraimodoshi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colHaraimodoshi.Width = 100
		'
		'lstLog
		'
		Me.lstLog.HorizontalScrollbar = True
		Me.lstLog.IntegralHeight = False
		Me.lstLog.Location = New System.Drawing.Point(12, 284)
		Me.lstLog.Name = "lstLog"
		Me.lstLog.Size = New System.Drawing.Size(576, 114)
		Me.lstLog.TabIndex = 1
		'
		'AutoForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(600, 474)
		Me.Controls.Add(Me.lstLog)
		Me.Controls.Add(Me.lvwTohyo)
		Me.Controls.Add(Me.lblSummary)
		Me.Controls.Add(Me.lblMode)
		Me.Controls.Add(Me.cmdClose)
		Me.Controls.Add(Me.cmdStop)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "AutoForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "自動運転"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
