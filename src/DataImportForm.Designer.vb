<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataImportForm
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
	Friend WithEvents lstData As System.Windows.Forms.CheckedListBox
	Friend WithEvents lblMsg As System.Windows.Forms.Label
	Friend WithEvents cmdImport As System.Windows.Forms.Button
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.lstData = New System.Windows.Forms.CheckedListBox()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.cmdImport = New System.Windows.Forms.Button()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lstData
		'
		Me.lstData.CheckOnClick = True
		Me.lstData.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lstData.FormattingEnabled = True
		Me.lstData.Location = New System.Drawing.Point(12, 12)
		Me.lstData.Name = "lstData"
		Me.lstData.Size = New System.Drawing.Size(320, 212)
		Me.lstData.TabIndex = 0
		'
		'lblMsg
		'
		Me.lblMsg.AutoSize = True
		Me.lblMsg.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblMsg.Location = New System.Drawing.Point(12, 236)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.TabIndex = 3
		Me.lblMsg.Text = "〇〇〇〇〇"
		'
		'cmdImport
		'
		Me.cmdImport.BackColor = System.Drawing.SystemColors.Control
		Me.cmdImport.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdImport.Location = New System.Drawing.Point(166, 262)
		Me.cmdImport.Name = "cmdImport"
		Me.cmdImport.Size = New System.Drawing.Size(80, 30)
		Me.cmdImport.TabIndex = 1
		Me.cmdImport.Text = "取込"
		Me.cmdImport.UseVisualStyleBackColor = True
		'
		'cmdClose
		'
		Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdClose.Location = New System.Drawing.Point(252, 262)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(80, 30)
		Me.cmdClose.TabIndex = 2
		Me.cmdClose.Text = "閉じる"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'DataImportForm
		'
		Me.CancelButton = Me.cmdClose
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(344, 304)
		Me.Controls.Add(Me.lstData)
		Me.Controls.Add(Me.lblMsg)
		Me.Controls.Add(Me.cmdImport)
		Me.Controls.Add(Me.cmdClose)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "DataImportForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "データ取込"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
