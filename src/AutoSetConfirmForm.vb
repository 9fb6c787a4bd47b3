Option Explicit On

Friend Class AutoSetConfirmForm

    Private Sub AutoSetConfirmForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

            ' "0" own settings, "1" the recommended pattern.
            If RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "0") = "0" Then
                ' Any stored value other than "0" selects the recommended plan.
                Me.rdoPlanJibun.Checked = True
            Else
                Me.rdoPlanOsusume.Checked = True
            End If

            ' 券種 "1" 3連単 / "2" 2連単
            If RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_CUSTOM_SUBKEY, "Kenshu", "1") = "2" Then
                ' Only the custom subkey's values are loaded into the controls; the recommended
                ' set is not shown here.
                Me.rdoKenshu2.Checked = True
            Else
                Me.rdoKenshu1.Checked = True
            End If
            ' The stored text goes into the box unchanged and is validated only on OK.
            Me.txtKingaku.Text = RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_CUSTOM_SUBKEY, "Kingaku", "100")

            ' Called after the radio buttons are set, so grpJibun matches the loaded plan even if
            ' CheckedChanged did not fire.
            Call SetJibunEnabled()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub SetJibunEnabled()
        ' The custom fields can be edited only while the own-settings plan is chosen.
        Me.grpJibun.Enabled = Me.rdoPlanJibun.Checked
    End Sub

    ''' <summary>
    ''' This event fires both when rdoPlanJibun becomes checked and when it becomes unchecked, so
    ''' one handler covers both plans.
    ''' </summary>
    Private Sub rdoPlanJibun_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoPlanJibun.CheckedChanged
        Try
            Call SetJibunEnabled()
        Catch ex As Exception
            Exception_Shori(ex)
        End Try
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try

            If Me.rdoPlanJibun.Checked Then
                ' The amount is the stake of every race, bought in 100 yen units.
                Dim wKingaku As Integer
                ' Accepts whole multiples of 100 starting at 100. For example, 300 passes, while
                ' 0, 150, blank or "1,000" fail and leave the dialog open.
                If Not Integer.TryParse(Me.txtKingaku.Text.Trim(), wKingaku) OrElse wKingaku < 100 OrElse wKingaku Mod 100 <> 0 Then
                    MsgBoxTop("金額は100円単位で入力してください", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Me.txtKingaku.Focus()
                    Exit Sub
                End If

                ' The custom values are saved before the plan flag, and only when the own-settings
                ' plan is chosen.
                RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_CUSTOM_SUBKEY, "Kenshu", If(Me.rdoKenshu2.Checked, "2", "1"))
                RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_CUSTOM_SUBKEY, "Kingaku", wKingaku.ToString())
                RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "0")
            Else
                ' Choosing the recommended plan saves only the flag, leaving the custom values as
                ' they were.
                RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "1")
            End If

            ' OK is returned only after validation passed and the settings were saved.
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
