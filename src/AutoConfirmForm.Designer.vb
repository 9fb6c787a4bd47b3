<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoConfirmForm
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
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents lblMsg As System.Windows.Forms.Label
	Friend WithEvents lblCapPlan As System.Windows.Forms.Label
	Friend WithEvents lblCapKenshu As System.Windows.Forms.Label
	Friend WithEvents lblCapKingaku As System.Windows.Forms.Label
	Friend WithEvents lblCapKanyushaNo As System.Windows.Forms.Label
	Friend WithEvents lblCapNyukin As System.Windows.Forms.Label
	Friend WithEvents lblPlan As System.Windows.Forms.Label
	Friend WithEvents lblKenshu As System.Windows.Forms.Label
	Friend WithEvents lblKingaku As System.Windows.Forms.Label
	Friend WithEvents lblKanyushaNo As System.Windows.Forms.Label
	Friend WithEvents lblNyukin As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.lblCapPlan = New System.Windows.Forms.Label()
		Me.lblCapKenshu = New System.Windows.Forms.Label()
		Me.lblCapKingaku = New System.Windows.Forms.Label()
		Me.lblCapKanyushaNo = New System.Windows.Forms.Label()
		Me.lblCapNyukin = New System.Windows.Forms.Label()
		Me.lblPlan = New System.Windows.Forms.Label()
		Me.lblKenshu = New System.Windows.Forms.Label()
		Me.lblKingaku = New System.Windows.Forms.Label()
		Me.lblKanyushaNo = New System.Windows.Forms.Label()
		Me.lblNyukin = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdOK.Location = New System.Drawing.Point(236, 202)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(80, 30)
		Me.cmdOK.TabIndex = 0
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = True
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdCancel.Location = New System.Drawing.Point(322, 202)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
		Me.cmdCancel.TabIndex = 1
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'lblMsg
		'
		Me.lblMsg.Location = New System.Drawing.Point(12, 15)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.Size = New System.Drawing.Size(400, 20)
		Me.lblMsg.TabIndex = 10
		Me.lblMsg.Text = "実践モードで自動運転を開始します。以下の内容で投票します。"
		'
		'lblCapPlan
		'
		Me.lblCapPlan.Location = New System.Drawing.Point(30, 50)
		Me.lblCapPlan.Name = "lblCapPlan"
		Me.lblCapPlan.Size = New System.Drawing.Size(120, 20)
		Me.lblCapPlan.TabIndex = 11
		Me.lblCapPlan.Text = "投票設定："
		'
		'lblCapKenshu
		'
		Me.lblCapKenshu.Location = New System.Drawing.Point(30, 78)
		Me.lblCapKenshu.Name = "lblCapKenshu"
		Me.lblCapKenshu.Size = New System.Drawing.Size(120, 20)
		Me.lblCapKenshu.TabIndex = 12
		Me.lblCapKenshu.Text = "券種："
		'
		'lblCapKingaku
		'
		Me.lblCapKingaku.Location = New System.Drawing.Point(30, 106)
		Me.lblCapKingaku.Name = "lblCapKingaku"
		Me.lblCapKingaku.Size = New System.Drawing.Size(120, 20)
		Me.lblCapKingaku.TabIndex = 13
		Me.lblCapKingaku.Text = "1レースの金額："
		'
		'lblCapKanyushaNo
		'
		Me.lblCapKanyushaNo.Location = New System.Drawing.Point(30, 134)
		Me.lblCapKanyushaNo.Name = "lblCapKanyushaNo"
		Me.lblCapKanyushaNo.Size = New System.Drawing.Size(120, 20)
		Me.lblCapKanyushaNo.TabIndex = 14
		Me.lblCapKanyushaNo.Text = "加入者番号："
		'
		'lblCapNyukin
		'
		Me.lblCapNyukin.Location = New System.Drawing.Point(30, 162)
		Me.lblCapNyukin.Name = "lblCapNyukin"
		Me.lblCapNyukin.Size = New System.Drawing.Size(120, 20)
		Me.lblCapNyukin.TabIndex = 15
		Me.lblCapNyukin.Text = "自動入金："
		'
		'lblPlan
		'
		Me.lblPlan.Location = New System.Drawing.Point(160, 50)
		Me.lblPlan.Name = "lblPlan"
		Me.lblPlan.Size = New System.Drawing.Size(240, 20)
		Me.lblPlan.TabIndex = 16
		Me.lblPlan.Text = "〇〇〇〇〇"
		'
		'lblKenshu
		'
		Me.lblKenshu.Location = New System.Drawing.Point(160, 78)
		Me.lblKenshu.Name = "lblKenshu"
		Me.lblKenshu.Size = New System.Drawing.Size(240, 20)
		Me.lblKenshu.TabIndex = 17
		Me.lblKenshu.Text = "〇〇〇〇〇"
		'
		'lblKingaku
		'
		Me.lblKingaku.Location = New System.Drawing.Point(160, 106)
		Me.lblKingaku.Name = "lblKingaku"
		Me.lblKingaku.Size = New System.Drawing.Size(240, 20)
		Me.lblKingaku.TabIndex = 18
		Me.lblKingaku.Text = "〇〇〇〇〇"
		'
		'lblKanyushaNo
		'
		Me.lblKanyushaNo.Location = New System.Drawing.Point(160, 134)
		Me.lblKanyushaNo.Name = "lblKanyushaNo"
		Me.lblKanyushaNo.Size = New System.Drawing.Size(240, 20)
		Me.lblKanyushaNo.TabIndex = 19
		Me.lblKanyushaNo.Text = "〇〇〇〇〇"
		'
		'lblNyukin
		'
		Me.lblNyukin.Location = New System.Drawing.Point(160, 162)
		Me.lblNyukin.Name = "lblNyukin"
		Me.lblNyukin.Size = New System.Drawing.Size(240, 20)
		Me.lblNyukin.TabIndex = 20
		Me.lblNyukin.Text = "〇〇〇〇〇"
		'
		'AutoConfirmForm
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(424, 244)
		Me.Controls.Add(Me.lblMsg)
		Me.Controls.Add(Me.lblCapPlan)
		Me.Controls.Add(Me.lblCapKenshu)
		Me.Controls.Add(Me.lblCapKingaku)
		Me.Controls.Add(Me.lblCapKanyushaNo)
		Me.Controls.Add(Me.lblCapNyukin)
		Me.Controls.Add(Me.lblPlan)
		Me.Controls.Add(Me.lblKenshu)
		Me.Controls.Add(Me.lblKingaku)
		Me.Controls.Add(Me.lblKanyushaNo)
		Me.Controls.Add(Me.lblNyukin)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "AutoConfirmForm"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "自動運転（実践モード）の確認"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
