<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OsusumeRaceForm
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
	Friend WithEvents grpOsusume As System.Windows.Forms.GroupBox
	Friend WithEvents rdoOsusume1 As System.Windows.Forms.RadioButton
	Friend WithEvents rdoOsusume2 As System.Windows.Forms.RadioButton
	Friend WithEvents rdoOsusume3 As System.Windows.Forms.RadioButton
	Friend WithEvents rdoOsusume4 As System.Windows.Forms.RadioButton
	Friend WithEvents rdoOsusume5 As System.Windows.Forms.RadioButton
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.grpOsusume = New System.Windows.Forms.GroupBox()
		Me.rdoOsusume1 = New System.Windows.Forms.RadioButton()
		Me.rdoOsusume2 = New System.Windows.Forms.RadioButton()
		Me.rdoOsusume3 = New System.Windows.Forms.RadioButton()
		Me.rdoOsusume4 = New System.Windows.Forms.RadioButton()
		Me.rdoOsusume5 = New System.Windows.Forms.RadioButton()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.grpOsusume.SuspendLayout()
		Me.SuspendLayout()
		'
		'grpOsusume
		'
		Me.grpOsusume.Controls.Add(Me.rdoOsusume1)
		Me.grpOsusume.Controls.Add(Me.rdoOsusume2)
		Me.grpOsusume.Controls.Add(Me.rdoOsusume3)
		Me.grpOsusume.Controls.Add(Me.rdoOsusume4)
		Me.grpOsusume.Controls.Add(Me.rdoOsusume5)
		Me.grpOsusume.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.grpOsusume.Location = New System.Drawing.Point(12, 12)
		Me.grpOsusume.Name = "grpOsusume"
		Me.grpOsusume.Size = New System.Drawing.Size(330, 150)
		Me.grpOsusume.TabIndex = 0
		Me.grpOsusume.TabStop = False
		Me.grpOsusume.Text = "お勧めレースの選び方"
		'
		'rdoOsusume1
		'
		Me.rdoOsusume1.Location = New System.Drawing.Point(16, 24)
		Me.rdoOsusume1.Name = "rdoOsusume1"
		Me.rdoOsusume1.Size = New System.Drawing.Size(300, 20)
		Me.rdoOsusume1.TabIndex = 0
		Me.rdoOsusume1.Text = "1．進入固定のレース"
		Me.rdoOsusume1.UseVisualStyleBackColor = True
		'
		'rdoOsusume2
		'
		Me.rdoOsusume2.Location = New System.Drawing.Point(16, 48)
		Me.rdoOsusume2.Name = "rdoOsusume2"
		Me.rdoOsusume2.Size = New System.Drawing.Size(300, 20)
		Me.rdoOsusume2.TabIndex = 1
		Me.rdoOsusume2.Text = "2．記念競走の初日・最終日"
		Me.rdoOsusume2.UseVisualStyleBackColor = True
		'
		'rdoOsusume3
		'
		Me.rdoOsusume3.Location = New System.Drawing.Point(16, 72)
		Me.rdoOsusume3.Name = "rdoOsusume3"
		Me.rdoOsusume3.Size = New System.Drawing.Size(300, 20)
		Me.rdoOsusume3.TabIndex = 2
		Me.rdoOsusume3.Text = "3．A1級選手と好モーター（2連対率40%以上）"
		Me.rdoOsusume3.UseVisualStyleBackColor = True
		'
		'rdoOsusume4
		'
		Me.rdoOsusume4.Location = New System.Drawing.Point(16, 96)
		Me.rdoOsusume4.Name = "rdoOsusume4"
		Me.rdoOsusume4.Size = New System.Drawing.Size(300, 20)
		Me.rdoOsusume4.TabIndex = 3
		Me.rdoOsusume4.Text = "4．混戦度の高いレース"
		Me.rdoOsusume4.UseVisualStyleBackColor = True
		'
		'rdoOsusume5
		'
		Me.rdoOsusume5.Location = New System.Drawing.Point(16, 120)
		Me.rdoOsusume5.Name = "rdoOsusume5"
		Me.rdoOsusume5.Size = New System.Drawing.Size(300, 20)
		Me.rdoOsusume5.TabIndex = 4
		Me.rdoOsusume5.Text = "5．勝率順位の一致するレース"
		Me.rdoOsusume5.UseVisualStyleBackColor = True
		'
		'cmdOK
		'
		Me.cmdOK.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdOK.Location = New System.Drawing.Point(176, 172)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(80, 30)
		Me.cmdOK.TabIndex = 1
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdCancel.Location = New System.Drawing.Point(262, 172)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
		Me.cmdCancel.TabIndex = 2
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'OsusumeRaceForm
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(354, 214)
		Me.Controls.Add(Me.grpOsusume)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "OsusumeRaceForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "お勧めコース取り"
		Me.grpOsusume.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
