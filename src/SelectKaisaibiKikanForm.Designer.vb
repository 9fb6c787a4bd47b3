<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectKaisaibiKikanForm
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
	Friend WithEvents lblKaisaibiF As System.Windows.Forms.Label
	Friend WithEvents dtpKaisaibiF As System.Windows.Forms.DateTimePicker
	Friend WithEvents lblKaisaibiT As System.Windows.Forms.Label
	Friend WithEvents dtpKaisaibiT As System.Windows.Forms.DateTimePicker
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.lblKaisaibiF = New System.Windows.Forms.Label()
		Me.dtpKaisaibiF = New System.Windows.Forms.DateTimePicker()
		Me.lblKaisaibiT = New System.Windows.Forms.Label()
		Me.dtpKaisaibiT = New System.Windows.Forms.DateTimePicker()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lblKaisaibiF
		'
		Me.lblKaisaibiF.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblKaisaibiF.Location = New System.Drawing.Point(12, 18)
		Me.lblKaisaibiF.Name = "lblKaisaibiF"
		Me.lblKaisaibiF.Size = New System.Drawing.Size(60, 16)
		Me.lblKaisaibiF.TabIndex = 0
		Me.lblKaisaibiF.Text = "開始日"
		'
		'dtpKaisaibiF
		'
		Me.dtpKaisaibiF.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.dtpKaisaibiF.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpKaisaibiF.CustomFormat = "yyyy年MM月dd日"
		Me.dtpKaisaibiF.Location = New System.Drawing.Point(78, 14)
		Me.dtpKaisaibiF.Name = "dtpKaisaibiF"
		Me.dtpKaisaibiF.Size = New System.Drawing.Size(150, 20)
		Me.dtpKaisaibiF.TabIndex = 1
		'
		'lblKaisaibiT
		'
		Me.lblKaisaibiT.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblKaisaibiT.Location = New System.Drawing.Point(12, 50)
		Me.lblKaisaibiT.Name = "lblKaisaibiT"
		Me.lblKaisaibiT.Size = New System.Drawing.Size(60, 16)
		Me.lblKaisaibiT.TabIndex = 2
		Me.lblKaisaibiT.Text = "終了日"
		'
		'dtpKaisaibiT
		'
		Me.dtpKaisaibiT.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.dtpKaisaibiT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpKaisaibiT.CustomFormat = "yyyy年MM月dd日"
		Me.dtpKaisaibiT.Location = New System.Drawing.Point(78, 46)
		Me.dtpKaisaibiT.Name = "dtpKaisaibiT"
		Me.dtpKaisaibiT.Size = New System.Drawing.Size(150, 20)
		Me.dtpKaisaibiT.TabIndex = 3
		'
		'cmdOK
		'
		Me.cmdOK.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdOK.Location = New System.Drawing.Point(62, 84)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(80, 30)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdCancel.Location = New System.Drawing.Point(148, 84)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'SelectKaisaibiKikanForm
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(242, 126)
		Me.Controls.Add(Me.lblKaisaibiF)
		Me.Controls.Add(Me.dtpKaisaibiF)
		Me.Controls.Add(Me.lblKaisaibiT)
		Me.Controls.Add(Me.dtpKaisaibiT)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SelectKaisaibiKikanForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "開催期間の選択"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
