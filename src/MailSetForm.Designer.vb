<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MailSetForm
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
	Friend WithEvents chkMailFlg As System.Windows.Forms.CheckBox
	Friend WithEvents lblMailAddress As System.Windows.Forms.Label
	Friend WithEvents txtMailAddress As System.Windows.Forms.TextBox
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.chkMailFlg = New System.Windows.Forms.CheckBox()
		Me.lblMailAddress = New System.Windows.Forms.Label()
		Me.txtMailAddress = New System.Windows.Forms.TextBox()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'chkMailFlg
		'
		Me.chkMailFlg.Location = New System.Drawing.Point(16, 14)
		Me.chkMailFlg.Name = "chkMailFlg"
		Me.chkMailFlg.Size = New System.Drawing.Size(300, 20)
		Me.chkMailFlg.TabIndex = 0
		Me.chkMailFlg.Text = "自動運転の結果をメールで知らせる"
		Me.chkMailFlg.UseVisualStyleBackColor = True
		'
		'lblMailAddress
		'
		Me.lblMailAddress.Location = New System.Drawing.Point(16, 48)
		Me.lblMailAddress.Name = "lblMailAddress"
		Me.lblMailAddress.Size = New System.Drawing.Size(90, 16)
		Me.lblMailAddress.TabIndex = 1
		Me.lblMailAddress.Text = "メールアドレス"
		'
		'txtMailAddress
		'
		Me.txtMailAddress.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtMailAddress.MaxLength = 254
		Me.txtMailAddress.Location = New System.Drawing.Point(110, 44)
		Me.txtMailAddress.Name = "txtMailAddress"
		Me.txtMailAddress.Size = New System.Drawing.Size(214, 20)
		Me.txtMailAddress.TabIndex = 2
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(158, 88)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(80, 30)
		Me.cmdOK.TabIndex = 3
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(244, 88)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'MailSetForm
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(340, 130)
		Me.Controls.Add(Me.chkMailFlg)
		Me.Controls.Add(Me.lblMailAddress)
		Me.Controls.Add(Me.txtMailAddress)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "MailSetForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "お知らせメール機能設定"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
