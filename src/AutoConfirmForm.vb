Option Explicit On


Friend Class AutoConfirmForm

    Private Sub AutoConfirmForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

            '投票設定（お勧め設定／お客様設定）
            Dim subKey As String = REG_AUTOSET_CUSTOM_SUBKEY
            ' The custom subkey and its label are the defaults, and AutoSetPlan "1" switches both
            ' to the recommended set. Kenshu and Kingaku below are therefore read from the same
            ' subkey the label names, as AutoForm.AutoRun does when it bets.
            Me.lblPlan.Text = "お客様設定"
            If RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "0") = "1" Then
                subKey = REG_AUTOSET_OSUSUME_SUBKEY
                Me.lblPlan.Text = "お勧め設定"
            End If

            ' Any Kenshu other than "2", including the missing-value default "1", shows as 3連単;
            ' AutoForm.GetKumiban uses the same rule to pick three boats.
            If RegistryCom.GetCurrentUserRegistry(subKey, "Kenshu", "1") = "2" Then
                Me.lblKenshu.Text = "2連単"
            Else
                Me.lblKenshu.Text = "3連単"
            End If
            ' Val turns a non-numeric stored amount into 0 instead of throwing, so such a value
            ' shows as "0 円".
            Me.lblKingaku.Text = FormatNumber(Val(RegistryCom.GetCurrentUserRegistry(subKey, "Kingaku", "100")), 0) & " 円"

            '投票口座
            Me.lblKanyushaNo.Text = LoginSetForm.GetLoginValue("KanyushaNo")
            ' A placeholder replaces an empty login value so the account label is never blank.
            If Me.lblKanyushaNo.Text = "" Then Me.lblKanyushaNo.Text = "（未設定）"

            '自動入金
            If RegistryCom.GetCurrentUserRegistry(REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinFlg", "0") = "1" Then
                ' The deposit amount is shown only when the flag is "1"; its stored value is
                ' formatted the same way as Kingaku.
                Me.lblNyukin.Text = "する（" & FormatNumber(Val(RegistryCom.GetCurrentUserRegistry(REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinKingaku", "0")), 0) & " 円）"
            Else
                Me.lblNyukin.Text = "しない"
            End If

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try

            ' Setting DialogResult before Close makes ShowDialog return OK to the caller, and
            ' Cancel below returns Cancel.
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
