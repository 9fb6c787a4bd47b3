<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NyuShukkinZandakaForm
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
	Friend WithEvents lblZandakaTitle As System.Windows.Forms.Label
	Friend WithEvents lblZandaka As System.Windows.Forms.Label
	Friend WithEvents cmdZandaka As System.Windows.Forms.Button
	Friend WithEvents lblNyukinTitle As System.Windows.Forms.Label
	Friend WithEvents txtNyukin As System.Windows.Forms.TextBox
	Friend WithEvents cmdNyukin As System.Windows.Forms.Button
	Friend WithEvents cmdSeisan As System.Windows.Forms.Button
	Friend WithEvents lblSeisan As System.Windows.Forms.Label
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.lblZandakaTitle = New System.Windows.Forms.Label()
		Me.lblZandaka = New System.Windows.Forms.Label()
		Me.cmdZandaka = New System.Windows.Forms.Button()
		Me.lblNyukinTitle = New System.Windows.Forms.Label()
		Me.txtNyukin = New System.Windows.Forms.TextBox()
		Me.cmdNyukin = New System.Windows.Forms.Button()
		Me.cmdSeisan = New System.Windows.Forms.Button()
		Me.lblSeisan = New System.Windows.Forms.Label()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lblZandakaTitle
		'
		Me.lblZandakaTitle.AutoSize = True
		Me.lblZandakaTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblZandakaTitle.Location = New System.Drawing.Point(12, 22)
		Me.lblZandakaTitle.Name = "lblZandakaTitle"
		Me.lblZandakaTitle.TabIndex = 6
		Me.lblZandakaTitle.Text = "購入可能残高"
		'
		'lblZandaka
		'
		Me.lblZandaka.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblZandaka.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblZandaka.Location = New System.Drawing.Point(100, 16)
		Me.lblZandaka.Name = "lblZandaka"
		Me.lblZandaka.Size = New System.Drawing.Size(140, 24)
		Me.lblZandaka.TabIndex = 7
		Me.lblZandaka.Text = "－"
		Me.lblZandaka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdZandaka
		'
		Me.cmdZandaka.BackColor = System.Drawing.SystemColors.Control
		Me.cmdZandaka.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdZandaka.Location = New System.Drawing.Point(252, 13)
		Me.cmdZandaka.Name = "cmdZandaka"
		Me.cmdZandaka.Size = New System.Drawing.Size(80, 30)
		Me.cmdZandaka.TabIndex = 0
		Me.cmdZandaka.Text = "残高照会"
		Me.cmdZandaka.UseVisualStyleBackColor = True
		'
		'lblNyukinTitle
		'
		Me.lblNyukinTitle.AutoSize = True
		Me.lblNyukinTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblNyukinTitle.Location = New System.Drawing.Point(12, 66)
		Me.lblNyukinTitle.Name = "lblNyukinTitle"
		Me.lblNyukinTitle.TabIndex = 8
		Me.lblNyukinTitle.Text = "入金額（円）"
		'
		'txtNyukin
		'
		Me.txtNyukin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtNyukin.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtNyukin.Location = New System.Drawing.Point(100, 62)
		Me.txtNyukin.MaxLength = 7
		Me.txtNyukin.Name = "txtNyukin"
		Me.txtNyukin.Size = New System.Drawing.Size(140, 20)
		Me.txtNyukin.TabIndex = 1
		Me.txtNyukin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'cmdNyukin
		'
		Me.cmdNyukin.BackColor = System.Drawing.SystemColors.Control
		Me.cmdNyukin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdNyukin.Location = New System.Drawing.Point(252, 57)
		Me.cmdNyukin.Name = "cmdNyukin"
		Me.cmdNyukin.Size = New System.Drawing.Size(80, 30)
		Me.cmdNyukin.TabIndex = 2
		Me.cmdNyukin.Text = "入金"
		Me.cmdNyukin.UseVisualStyleBackColor = True
		'
		'cmdSeisan
		'
		Me.cmdSeisan.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSeisan.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdSeisan.Location = New System.Drawing.Point(12, 112)
		Me.cmdSeisan.Name = "cmdSeisan"
		Me.cmdSeisan.Size = New System.Drawing.Size(80, 30)
		Me.cmdSeisan.TabIndex = 3
		Me.cmdSeisan.Text = "精算"
		Me.cmdSeisan.UseVisualStyleBackColor = True
		'
		'lblSeisan
		'
		Me.lblSeisan.AutoSize = True
		Me.lblSeisan.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblSeisan.Location = New System.Drawing.Point(100, 121)
		Me.lblSeisan.Name = "lblSeisan"
		Me.lblSeisan.TabIndex = 9
		Me.lblSeisan.Text = "購入可能残高を全額精算します"
		'
		'cmdClose
		'
		Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdClose.Location = New System.Drawing.Point(252, 160)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(80, 30)
		Me.cmdClose.TabIndex = 4
		Me.cmdClose.Text = "閉じる"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'NyuShukkinZandakaForm
		'
		Me.CancelButton = Me.cmdClose
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(344, 202)
		Me.Controls.Add(Me.lblZandakaTitle)
		Me.Controls.Add(Me.lblZandaka)
		Me.Controls.Add(Me.cmdZandaka)
		Me.Controls.Add(Me.lblNyukinTitle)
		Me.Controls.Add(Me.txtNyukin)
		Me.Controls.Add(Me.cmdNyukin)
		Me.Controls.Add(Me.cmdSeisan)
		Me.Controls.Add(Me.lblSeisan)
		Me.Controls.Add(Me.cmdClose)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "NyuShukkinZandakaForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "入出金残高照会"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
