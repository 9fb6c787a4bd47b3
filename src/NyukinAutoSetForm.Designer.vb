<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NyukinAutoSetForm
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
	Friend WithEvents chkAutoNyukin As System.Windows.Forms.CheckBox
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
		Me.chkAutoNyukin = New System.Windows.Forms.CheckBox()
		Me.lblKingaku = New System.Windows.Forms.Label()
		Me.txtKingaku = New System.Windows.Forms.TextBox()
		Me.lblYen = New System.Windows.Forms.Label()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'chkAutoNyukin
		'
		Me.chkAutoNyukin.Location = New System.Drawing.Point(16, 14)
		Me.chkAutoNyukin.Name = "chkAutoNyukin"
		Me.chkAutoNyukin.Size = New System.Drawing.Size(270, 20)
		Me.chkAutoNyukin.TabIndex = 0
		Me.chkAutoNyukin.Text = "残高が不足したときは自動で入金する"
		Me.chkAutoNyukin.UseVisualStyleBackColor = True
		'
		'lblKingaku
		'
		Me.lblKingaku.Location = New System.Drawing.Point(16, 48)
		Me.lblKingaku.Name = "lblKingaku"
		Me.lblKingaku.Size = New System.Drawing.Size(70, 16)
		Me.lblKingaku.TabIndex = 1
		Me.lblKingaku.Text = "入金額"
		'
		'txtKingaku
		'
		Me.txtKingaku.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtKingaku.MaxLength = 7
		Me.txtKingaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtKingaku.Location = New System.Drawing.Point(90, 44)
		Me.txtKingaku.Name = "txtKingaku"
		Me.txtKingaku.Size = New System.Drawing.Size(90, 20)
		Me.txtKingaku.TabIndex = 2
		'
		'lblYen
		'
		Me.lblYen.Location = New System.Drawing.Point(186, 48)
		Me.lblYen.Name = "lblYen"
		Me.lblYen.Size = New System.Drawing.Size(80, 16)
		Me.lblYen.TabIndex = 3
		Me.lblYen.Text = "円"
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(118, 88)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(80, 30)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(204, 88)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'NyukinAutoSetForm
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(300, 130)
		Me.Controls.Add(Me.chkAutoNyukin)
		Me.Controls.Add(Me.lblKingaku)
		Me.Controls.Add(Me.txtKingaku)
		Me.Controls.Add(Me.lblYen)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "NyukinAutoSetForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "自動入金予約"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
