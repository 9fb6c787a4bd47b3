<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShushiForm
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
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
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	Friend WithEvents lvwShushi As System.Windows.Forms.ListView
	Friend WithEvents colKaisaibi As System.Windows.Forms.ColumnHeader
	Friend WithEvents colTohyoSu As System.Windows.Forms.ColumnHeader
	Friend WithEvents colKingaku As System.Windows.Forms.ColumnHeader
	Friend WithEvents colHaraimodoshi As System.Windows.Forms.ColumnHeader
	Friend WithEvents colShushi As System.Windows.Forms.ColumnHeader
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.lvwShushi = New System.Windows.Forms.ListView()
		Me.colKaisaibi = New System.Windows.Forms.ColumnHeader()
		Me.colTohyoSu = New System.Windows.Forms.ColumnHeader()
		Me.colKingaku = New System.Windows.Forms.ColumnHeader()
		Me.colHaraimodoshi = New System.Windows.Forms.ColumnHeader()
		Me.colShushi = New System.Windows.Forms.ColumnHeader()
		Me.SuspendLayout()
		'
		'cmdClose
		'
		Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose.Location = New System.Drawing.Point(408, 318)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(80, 30)
		Me.cmdClose.TabIndex = 1
		Me.cmdClose.Text = "閉じる"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'lvwShushi
		'
		Me.lvwShushi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colKaisaibi, Me.colTohyoSu, Me.colKingaku, Me.colHaraimodoshi, Me.colShushi})
		Me.lvwShushi.FullRowSelect = True
		Me.lvwShushi.GridLines = True
		Me.lvwShushi.HideSelection = False
		Me.lvwShushi.Location = New System.Drawing.Point(12, 12)
		Me.lvwShushi.MultiSelect = False
		Me.lvwShushi.Name = "lvwShushi"
		Me.lvwShushi.Size = New System.Drawing.Size(476, 300)
		Me.lvwShushi.TabIndex = 0
		Me.lvwShushi.UseCompatibleStateImageBehavior = False
		Me.lvwShushi.View = System.Windows.Forms.View.Details
		'
		'colKaisaibi
		'
		Me.colKaisaibi.Text = "開催日"
		Me.colKaisaibi.Width = 100
		'
		'colTohyoSu
		'
		Me.colTohyoSu.Text = "投票数"
		Me.colTohyoSu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colTohyoSu.Width = 70
		'
		'colKingaku
		'
		Me.colKingaku.Text = "投票金額"
		Me.colKingaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colKingaku.Width = 95
		'
		'colHaraimodoshi
		'
		Me.colHaraimodoshi.Text = "払戻金額"
		Me.colHaraimodoshi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colHaraimodoshi.Width = 95
		'
		'colShushi
		'
		Me.colShushi.Text = "収支"
		Me.colShushi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colShushi.Width = 95
		'
		'ShushiForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdClose
		Me.ClientSize = New System.Drawing.Size(500, 360)
		Me.Controls.Add(Me.lvwShushi)
		Me.Controls.Add(Me.cmdClose)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ShushiForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "収支表"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
