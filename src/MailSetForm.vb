Option Explicit On

Friend Class MailSetForm

    Private Sub MailSetForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

            ' Only the stored text "1" counts as on; a missing value defaults to "0", so the box
            ' starts unchecked.
            Me.chkMailFlg.Checked = (RegistryCom.GetCurrentUserRegistry(REG_MAIL_SUBKEY, "MailFlg", "0") = "1")
            Me.txtMailAddress.Text = RegistryCom.GetCurrentUserRegistry(REG_MAIL_SUBKEY, "MailAddress", "")

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try

            Dim wMailAddress As String = Me.txtMailAddress.Text.Trim()

            ' The summary mail is sent to this address, so it must be one a mail can go to.
            If Me.chkMailFlg.Checked Then
                ' An empty address is rejected here, before the MailAddress constructor, because
                ' that constructor reports an empty string with an ArgumentException rather than
                ' the FormatException caught below.
                Dim wValid As Boolean = (wMailAddress <> "")
                If wValid Then
                    Try
                        ' The object is built only to see whether the constructor accepts the
                        ' text; an input such as "abc" raises FormatException.
                        Dim wAddress As New System.Net.Mail.MailAddress(wMailAddress)
                    Catch ex As FormatException
                        wValid = False
                    End Try
                End If
                If Not wValid Then
                    MsgBoxTop("メールアドレスを正しく入力してください", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Me.txtMailAddress.Focus()
                    ' Returning here keeps the form open with nothing saved.
                    Exit Sub
                End If
            End If

            ' When mail is off, the address is saved without any check, trimmed but otherwise as
            ' typed.
            RegistryCom.SaveCurrentUserRegistry(REG_MAIL_SUBKEY, "MailFlg", If(Me.chkMailFlg.Checked, "1", "0"))
            RegistryCom.SaveCurrentUserRegistry(REG_MAIL_SUBKEY, "MailAddress", wMailAddress)

            ' OK is reported only after both values have been written.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Try

            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

End Class
