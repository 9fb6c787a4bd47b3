<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoSetConfirmForm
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
	Friend WithEvents rdoPlanJibun As System.Windows.Forms.RadioButton
	Friend WithEvents rdoPlanOsusume As System.Windows.Forms.RadioButton
	Friend WithEvents grpJibun As System.Windows.Forms.GroupBox
	Friend WithEvents rdoKenshu1 As System.Windows.Forms.RadioButton
	Friend WithEvents rdoKenshu2 As System.Windows.Forms.RadioButton
	Friend WithEvents lblKingaku As System.Windows.Forms.Label
	Friend WithEvents txtKingaku As System.Windows.Forms.TextBox
	Friend WithEvents lblYen As System.Windows.Forms.Label
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.rdoPlanJibun = New System.Windows.Forms.RadioButton()
		Me.rdoPlanOsusume = New System.Windows.Forms.RadioButton()
		Me.grpJibun = New System.Windows.Forms.GroupBox()
		Me.rdoKenshu1 = New System.Windows.Forms.RadioButton()
		Me.rdoKenshu2 = New System.Windows.Forms.RadioButton()
		Me.lblKingaku = New System.Windows.Forms.Label()
		Me.txtKingaku = New System.Windows.Forms.TextBox()
		Me.lblYen = New System.Windows.Forms.Label()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.grpJibun.SuspendLayout()
		Me.SuspendLayout()
		'
		'rdoPlanJibun
		'
		Me.rdoPlanJibun.Location = New System.Drawing.Point(16, 12)
		Me.rdoPlanJibun.Name = "rdoPlanJibun"
		Me.rdoPlanJibun.Size = New System.Drawing.Size(140, 20)
		Me.rdoPlanJibun.TabIndex = 0
		Me.rdoPlanJibun.Text = "自分で設定"
		Me.rdoPlanJibun.UseVisualStyleBackColor = True
		'
		'rdoPlanOsusume
		'
		Me.rdoPlanOsusume.Location = New System.Drawing.Point(16, 128)
		Me.rdoPlanOsusume.Name = "rdoPlanOsusume"
		Me.rdoPlanOsusume.Size = New System.Drawing.Size(140, 20)
		Me.rdoPlanOsusume.TabIndex = 2
		Me.rdoPlanOsusume.Text = "おすすめ設定"
		Me.rdoPlanOsusume.UseVisualStyleBackColor = True
		'
		'grpJibun
		'
		Me.grpJibun.Controls.Add(Me.rdoKenshu1)
		Me.grpJibun.Controls.Add(Me.rdoKenshu2)
		Me.grpJibun.Controls.Add(Me.lblKingaku)
		Me.grpJibun.Controls.Add(Me.txtKingaku)
		Me.grpJibun.Controls.Add(Me.lblYen)
		Me.grpJibun.Location = New System.Drawing.Point(34, 36)
		Me.grpJibun.Name = "grpJibun"
		Me.grpJibun.Size = New System.Drawing.Size(250, 84)
		Me.grpJibun.TabIndex = 1
		Me.grpJibun.TabStop = False
		Me.grpJibun.Text = "券種・金額"
		'
		'rdoKenshu1
		'
		Me.rdoKenshu1.Location = New System.Drawing.Point(12, 20)
		Me.rdoKenshu1.Name = "rdoKenshu1"
		Me.rdoKenshu1.Size = New System.Drawing.Size(80, 20)
		Me.rdoKenshu1.TabIndex = 0
		Me.rdoKenshu1.Text = "3連単"
		Me.rdoKenshu1.UseVisualStyleBackColor = True
		'
		'rdoKenshu2
		'
		Me.rdoKenshu2.Location = New System.Drawing.Point(100, 20)
		Me.rdoKenshu2.Name = "rdoKenshu2"
		Me.rdoKenshu2.Size = New System.Drawing.Size(80, 20)
		Me.rdoKenshu2.TabIndex = 1
		Me.rdoKenshu2.Text = "2連単"
		Me.rdoKenshu2.UseVisualStyleBackColor = True
		'
		'lblKingaku
		'
		Me.lblKingaku.Location = New System.Drawing.Point(12, 52)
		Me.lblKingaku.Name = "lblKingaku"
		Me.lblKingaku.Size = New System.Drawing.Size(90, 16)
		Me.lblKingaku.TabIndex = 2
		Me.lblKingaku.Text = "1レースの金額"
		'
		'txtKingaku
		'
		Me.txtKingaku.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtKingaku.Location = New System.Drawing.Point(104, 48)
		Me.txtKingaku.MaxLength = 7
		Me.txtKingaku.Name = "txtKingaku"
		Me.txtKingaku.Size = New System.Drawing.Size(80, 20)
		Me.txtKingaku.TabIndex = 3
		Me.txtKingaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblYen
		'
		Me.lblYen.Location = New System.Drawing.Point(188, 52)
		Me.lblYen.Name = "lblYen"
		Me.lblYen.Size = New System.Drawing.Size(50, 16)
		Me.lblYen.TabIndex = 4
		Me.lblYen.Text = "円"
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(118, 160)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(80, 30)
		Me.cmdOK.TabIndex = 3
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(204, 160)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'AutoSetConfirmForm
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(298, 202)
		Me.Controls.Add(Me.rdoPlanJibun)
		Me.Controls.Add(Me.grpJibun)
		Me.Controls.Add(Me.rdoPlanOsusume)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "AutoSetConfirmForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "自動運転設定"
		Me.grpJibun.ResumeLayout(False)
		Me.grpJibun.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
