Option Explicit On

''' <summary>
''' Dialog that edits the automatic-deposit settings kept under REG_AUTO_NYUKIN_SUBKEY: an on/off
''' flag stored as the text "1" or "0", and an amount in yen stored as text.
''' </summary>
Friend Class NyukinAutoSetForm

    Private Sub NyukinAutoSetForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

            ' Only the exact text "1" checks the box; with no saved value the default "0" leaves
            ' it unchecked.
            Me.chkAutoNyukin.Checked = (RegistryCom.GetCurrentUserRegistry(REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinFlg", "0") = "1")
            Me.txtKingaku.Text = RegistryCom.GetCurrentUserRegistry(REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinKingaku", "")

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try

            If Me.chkAutoNyukin.Checked Then
                ' The voting site takes deposits in 1,000 yen units.
                Dim wKingaku As Integer
                ' The amount must be a whole multiple of 1,000 and at least 1,000. For example, "
                ' 3000 " is trimmed and accepted, while "2500" parses but 2500 Mod 1000 is 500, so
                ' it is rejected.
                If Not Integer.TryParse(Me.txtKingaku.Text.Trim(), wKingaku) OrElse wKingaku < 1000 OrElse wKingaku Mod 1000 <> 0 Then
                    MsgBoxTop("入金額は1,000円単位で入力してください", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Me.txtKingaku.Focus()
                    Exit Sub
                End If
                ' When the box is unchecked the amount is neither checked nor saved, so any
                ' earlier saved amount stays.
                RegistryCom.SaveCurrentUserRegistry(REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinKingaku", wKingaku.ToString())
            End If
            ' The flag is written after the amount check, so a rejected amount exits before the
            ' flag changes.
            RegistryCom.SaveCurrentUserRegistry(REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinFlg", If(Me.chkAutoNyukin.Checked, "1", "0"))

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
