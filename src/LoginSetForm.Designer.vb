<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginSetForm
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
	Friend WithEvents lblKanyushaNo As System.Windows.Forms.Label
	Friend WithEvents txtKanyushaNo As System.Windows.Forms.TextBox
	Friend WithEvents lblAnshoNo As System.Windows.Forms.Label
	Friend WithEvents txtAnshoNo As System.Windows.Forms.TextBox
	Friend WithEvents lblNinshoPassword As System.Windows.Forms.Label
	Friend WithEvents txtNinshoPassword As System.Windows.Forms.TextBox
	Friend WithEvents lblTohyoPassword As System.Windows.Forms.Label
	Friend WithEvents txtTohyoPassword As System.Windows.Forms.TextBox
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.lblKanyushaNo = New System.Windows.Forms.Label()
		Me.txtKanyushaNo = New System.Windows.Forms.TextBox()
		Me.lblAnshoNo = New System.Windows.Forms.Label()
		Me.txtAnshoNo = New System.Windows.Forms.TextBox()
		Me.lblNinshoPassword = New System.Windows.Forms.Label()
		Me.txtNinshoPassword = New System.Windows.Forms.TextBox()
		Me.lblTohyoPassword = New System.Windows.Forms.Label()
		Me.txtTohyoPassword = New System.Windows.Forms.TextBox()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lblKanyushaNo
		'
		Me.lblKanyushaNo.Location = New System.Drawing.Point(16, 18)
		Me.lblKanyushaNo.Name = "lblKanyushaNo"
		Me.lblKanyushaNo.Size = New System.Drawing.Size(120, 16)
		Me.lblKanyushaNo.TabIndex = 0
		Me.lblKanyushaNo.Text = "加入者番号"
		'
		'txtKanyushaNo
		'
		Me.txtKanyushaNo.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtKanyushaNo.MaxLength = 20
		Me.txtKanyushaNo.Location = New System.Drawing.Point(140, 14)
		Me.txtKanyushaNo.Name = "txtKanyushaNo"
		Me.txtKanyushaNo.Size = New System.Drawing.Size(170, 20)
		Me.txtKanyushaNo.TabIndex = 1
		'
		'lblAnshoNo
		'
		Me.lblAnshoNo.Location = New System.Drawing.Point(16, 48)
		Me.lblAnshoNo.Name = "lblAnshoNo"
		Me.lblAnshoNo.Size = New System.Drawing.Size(120, 16)
		Me.lblAnshoNo.TabIndex = 2
		Me.lblAnshoNo.Text = "暗証番号"
		'
		'txtAnshoNo
		'
		Me.txtAnshoNo.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtAnshoNo.MaxLength = 20
		Me.txtAnshoNo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtAnshoNo.Location = New System.Drawing.Point(140, 44)
		Me.txtAnshoNo.Name = "txtAnshoNo"
		Me.txtAnshoNo.Size = New System.Drawing.Size(170, 20)
		Me.txtAnshoNo.TabIndex = 3
		'
		'lblNinshoPassword
		'
		Me.lblNinshoPassword.Location = New System.Drawing.Point(16, 78)
		Me.lblNinshoPassword.Name = "lblNinshoPassword"
		Me.lblNinshoPassword.Size = New System.Drawing.Size(120, 16)
		Me.lblNinshoPassword.TabIndex = 4
		Me.lblNinshoPassword.Text = "認証用パスワード"
		'
		'txtNinshoPassword
		'
		Me.txtNinshoPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtNinshoPassword.MaxLength = 20
		Me.txtNinshoPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtNinshoPassword.Location = New System.Drawing.Point(140, 74)
		Me.txtNinshoPassword.Name = "txtNinshoPassword"
		Me.txtNinshoPassword.Size = New System.Drawing.Size(170, 20)
		Me.txtNinshoPassword.TabIndex = 5
		'
		'lblTohyoPassword
		'
		Me.lblTohyoPassword.Location = New System.Drawing.Point(16, 108)
		Me.lblTohyoPassword.Name = "lblTohyoPassword"
		Me.lblTohyoPassword.Size = New System.Drawing.Size(120, 16)
		Me.lblTohyoPassword.TabIndex = 6
		Me.lblTohyoPassword.Text = "投票用パスワード"
		'
		'txtTohyoPassword
		'
		Me.txtTohyoPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtTohyoPassword.MaxLength = 20
		Me.txtTohyoPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtTohyoPassword.Location = New System.Drawing.Point(140, 104)
		Me.txtTohyoPassword.Name = "txtTohyoPassword"
		Me.txtTohyoPassword.Size = New System.Drawing.Size(170, 20)
		Me.txtTohyoPassword.TabIndex = 7
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(148, 150)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(80, 30)
		Me.cmdOK.TabIndex = 8
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(234, 150)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
		Me.cmdCancel.TabIndex = 9
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'LoginSetForm
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(330, 196)
		Me.Controls.Add(Me.lblKanyushaNo)
		Me.Controls.Add(Me.txtKanyushaNo)
		Me.Controls.Add(Me.lblAnshoNo)
		Me.Controls.Add(Me.txtAnshoNo)
		Me.Controls.Add(Me.lblNinshoPassword)
		Me.Controls.Add(Me.txtNinshoPassword)
		Me.Controls.Add(Me.lblTohyoPassword)
		Me.Controls.Add(Me.txtTohyoPassword)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "LoginSetForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "ログイン情報"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
