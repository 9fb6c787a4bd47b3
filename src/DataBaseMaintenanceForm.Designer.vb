<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataBaseMaintenanceForm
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
	Friend WithEvents cmdDbRestruct As System.Windows.Forms.Button
	Friend WithEvents lblMsg As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.cmdDbRestruct = New System.Windows.Forms.Button()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'cmdClose
		'
		Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClose.Location = New System.Drawing.Point(252, 80)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose.Size = New System.Drawing.Size(80, 30)
		Me.cmdClose.TabIndex = 0
		Me.cmdClose.Text = "キャンセル"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'cmdDbRestruct
		'
		Me.cmdDbRestruct.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDbRestruct.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdDbRestruct.Location = New System.Drawing.Point(146, 80)
		Me.cmdDbRestruct.Name = "cmdDbRestruct"
		Me.cmdDbRestruct.Size = New System.Drawing.Size(100, 30)
		Me.cmdDbRestruct.TabIndex = 9
		Me.cmdDbRestruct.Text = "初期化実行"
		Me.cmdDbRestruct.UseVisualStyleBackColor = True
		'
		'lblMsg
		'
		Me.lblMsg.AutoSize = True
		Me.lblMsg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblMsg.Location = New System.Drawing.Point(12, 22)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.Size = New System.Drawing.Size(77, 13)
		Me.lblMsg.TabIndex = 1391
		Me.lblMsg.Text = "〇〇〇〇〇"
		'
		'frmDataBaseMaintenance
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(344, 122)
		Me.Controls.Add(Me.lblMsg)
		Me.Controls.Add(Me.cmdDbRestruct)
		Me.Controls.Add(Me.cmdClose)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDataBaseMaintenance"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "データベース"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
