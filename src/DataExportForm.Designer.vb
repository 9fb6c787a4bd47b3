<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataExportForm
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
	Friend WithEvents lblKaisaibi As System.Windows.Forms.Label
	Friend WithEvents dtpKaisaibi As System.Windows.Forms.DateTimePicker
	Friend WithEvents cmdExport As System.Windows.Forms.Button
	Friend WithEvents cmdClose As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.lblKaisaibi = New System.Windows.Forms.Label()
		Me.dtpKaisaibi = New System.Windows.Forms.DateTimePicker()
		Me.cmdExport = New System.Windows.Forms.Button()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lblKaisaibi
		'
		Me.lblKaisaibi.AutoSize = True
		Me.lblKaisaibi.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblKaisaibi.Location = New System.Drawing.Point(12, 22)
		Me.lblKaisaibi.Name = "lblKaisaibi"
		Me.lblKaisaibi.TabIndex = 3
		Me.lblKaisaibi.Text = "開催日"
		'
		'dtpKaisaibi
		'
		Me.dtpKaisaibi.CustomFormat = "yyyy/MM/dd"
		Me.dtpKaisaibi.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.dtpKaisaibi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpKaisaibi.Location = New System.Drawing.Point(70, 18)
		Me.dtpKaisaibi.Name = "dtpKaisaibi"
		Me.dtpKaisaibi.Size = New System.Drawing.Size(120, 20)
		Me.dtpKaisaibi.TabIndex = 0
		'
		'cmdExport
		'
		Me.cmdExport.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExport.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdExport.Location = New System.Drawing.Point(166, 80)
		Me.cmdExport.Name = "cmdExport"
		Me.cmdExport.Size = New System.Drawing.Size(80, 30)
		Me.cmdExport.TabIndex = 1
		Me.cmdExport.Text = "出力"
		Me.cmdExport.UseVisualStyleBackColor = True
		'
		'cmdClose
		'
		Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdClose.Location = New System.Drawing.Point(252, 80)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(80, 30)
		Me.cmdClose.TabIndex = 2
		Me.cmdClose.Text = "閉じる"
		Me.cmdClose.UseVisualStyleBackColor = True
		'
		'DataExportForm
		'
		Me.CancelButton = Me.cmdClose
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(344, 122)
		Me.Controls.Add(Me.lblKaisaibi)
		Me.Controls.Add(Me.dtpKaisaibi)
		Me.Controls.Add(Me.cmdExport)
		Me.Controls.Add(Me.cmdClose)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "DataExportForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "データ出力"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
