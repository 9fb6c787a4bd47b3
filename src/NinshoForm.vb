''' <summary>
''' Builds and runs a license-authentication dialog that asks for a user ID, serial number, name and
''' email address. On load, it hides the designer's existing controls and moves the user ID box,
''' serial box and the two buttons into a new table layout, alongside two text boxes created in
''' code. Clicking the authenticate button validates the four inputs and passes them to
''' AppProgramAdmin.AuthenticateDolphin. On success the dialog closes with OK; otherwise a failure
''' message is shown and the dialog stays open.
''' </summary>
Friend Class NinshoForm
    Private ReadOnly profileName As New TextBox With {.MaxLength = 100}
    Private ReadOnly emailAddress As New TextBox With {.MaxLength = 254}

    Private Sub ConfigureForm(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "ライセンス認証"
        ' Prefills the user ID from the current user's registry, falling back to an empty box when
        ' no value is stored.
        txtUserID.Text = AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_USER_INFO, "USERID", "")
        txtUserID.MaxLength = 64
        txtSerialNo1.Clear()
        txtSerialNo1.MaxLength = 64
        txtSerialNo1.ImeMode = System.Windows.Forms.ImeMode.Off
        ' Clears any masking so the serial number is shown as typed.
        txtSerialNo1.PasswordChar = ControlChars.NullChar
        txtSerialNo1.UseSystemPasswordChar = False
        ' With this set, the end button closes the dialog with Cancel without needing a click
        ' handler.
        cmdEnd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = cmdNinsho
        Me.CancelButton = cmdEnd

        ' 古いコントロール群を隠し、WinForms標準レイアウトの認証フォームに組み替える。
        For Each ctrl As Control In Me.Controls
            ctrl.Visible = False
        Next

        Me.ClientSize = New Drawing.Size(560, 235)
        ' Taken after ClientSize is set, so the minimum includes the borders and the form cannot
        ' shrink below a 560x235 client area.
        Me.MinimumSize = Me.Size
        Dim layout As TableLayoutPanel = New TableLayoutPanel With {
            .Dock = DockStyle.Fill,
            .ColumnCount = 2,
            .RowCount = 5,
            .Padding = New Padding(18, 14, 18, 14)
        }
        layout.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        layout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For i As Integer = 0 To 3
            layout.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        Next
        ' The last row takes the leftover height, and the Right|Bottom anchor keeps the buttons in
        ' the lower-right corner.
        layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))

        AddLicenseField(layout, 0, "ユーザーID", txtUserID)
        AddLicenseField(layout, 1, "シリアル番号", txtSerialNo1)
        AddLicenseField(layout, 2, "氏名", profileName)
        AddLicenseField(layout, 3, "メールアドレス", emailAddress)

        Dim buttonPanel As FlowLayoutPanel = New FlowLayoutPanel With {
            .AutoSize = True,
            .AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink,
            .Anchor = AnchorStyles.Right Or AnchorStyles.Bottom,
            .WrapContents = False
        }
        SetLicenseButtonStyle(cmdNinsho)
        SetLicenseButtonStyle(cmdEnd)
        cmdNinsho.TabIndex = 0
        cmdEnd.TabIndex = 1
        ' Gives the button panel the tab position after the four fields, which use indexes 0 to 3.
        buttonPanel.TabIndex = 4
        buttonPanel.Controls.AddRange(New Control() {cmdNinsho, cmdEnd})
        layout.Controls.Add(buttonPanel, 0, 4)
        layout.SetColumnSpan(buttonPanel, 2)

        Me.Controls.Add(layout)
        layout.BringToFront()
    End Sub

    Private Sub AddLicenseField(layout As TableLayoutPanel, row As Integer, labelText As String, field As TextBox)
        Dim label As Label = New Label With {
            .Text = labelText,
            .AutoSize = True,
            .Anchor = AnchorStyles.Left,
            .Margin = New Padding(0, 0, 12, 0)
        }
        field.BorderStyle = BorderStyle.FixedSingle
        field.Font = Me.Font
        field.BackColor = SystemColors.Window
        field.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        field.Margin = New Padding(0, 7, 8, 7)
        ' The row number doubles as the tab order, so fields are tabbed through top to bottom.
        field.TabIndex = row
        field.Visible = True
        layout.Controls.Add(label, 0, row)
        layout.Controls.Add(field, 1, row)
    End Sub

    Private Sub SetLicenseButtonStyle(button As Button)
        button.AutoSize = True
        button.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        button.MinimumSize = New Drawing.Size(90, 28)
        button.Font = Me.Font
        button.Anchor = AnchorStyles.Left
        button.Margin = New Padding(0, 4, 6, 4)
        button.Visible = True
    End Sub

    Private Sub Authenticate(sender As Object, e As EventArgs) Handles cmdNinsho.Click
        SubmitLicense()
    End Sub

    Private Sub SubmitLicense()
        ' Only the user ID is uppercased, so "  ab12 " is sent as "AB12", while the serial keeps
        ' its case.
        Dim userId As String = txtUserID.Text.Trim().ToUpperInvariant()
        Dim serialNo As String = txtSerialNo1.Text.Trim()

        If userId = "" OrElse serialNo = "" OrElse profileName.Text.Trim() = "" OrElse emailAddress.Text.Trim() = "" Then
            MessageBox.Show(Me, "ユーザーID、シリアルNo.、氏名、メールアドレスを入力してください。", AppProgramAdmin.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        If AppProgramAdmin.AuthenticateDolphin(userId, serialNo, True, profileName.Text.Trim(), emailAddress.Text.Trim()) Then
            ' Setting DialogResult closes a modally shown form and returns OK to the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            ' When AppProgramAdmin supplies no specific reason, a generic
            ' contact-the-administrator message is shown instead.
            Dim message As String = If(AppProgramAdmin.LicenseFailureMessage = "", "認証できませんでした。管理者にお問い合わせください。", AppProgramAdmin.LicenseFailureMessage)
            MessageBox.Show(Me, message, AppProgramAdmin.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Class
