Option Explicit On

''' <summary>
''' 入出金残高照会: logs in to the voting site with the saved account (LoginSetForm), shows the
''' purchasable balance, deposits an entered amount and settles. The site's messages are shown
''' with MsgBoxTop.
''' </summary>
Friend Class NyuShukkinZandakaForm

    ''' <summary>Logs in with the saved values and shows the purchasable balance.</summary>
    Private Sub ShowZandaka()
        BoatRaceBet.Login(LoginSetForm.GetLoginValue("KanyushaNo"), LoginSetForm.GetLoginValue("AnshoNo"),
                          LoginSetForm.GetLoginValue("NinshoPassword"), LoginSetForm.GetLoginValue("TohyoPassword"))
        Me.lblZandaka.Text = Format(BoatRaceBet.GetZandaka(), "#,##0") & " 円"
    End Sub

    ''' <summary>The site's message (or any other error) is shown, then handled as every error is.</summary>
    Private Sub ShowError(ByVal pEx As Exception)
        Me.lblZandaka.Text = "－"
        Call MsgBoxTop(pEx.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Exception_Shori(pEx)
    End Sub

    Private Sub NyuShukkinZandakaForm_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Try

            Me.Refresh()
            Call ShowZandaka()

        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub

    Private Sub NyuShukkinZandakaForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdZandaka_Click(sender As System.Object, e As System.EventArgs) Handles cmdZandaka.Click
        Try

            Call ShowZandaka()

        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub

    Private Sub cmdNyukin_Click(sender As System.Object, e As System.EventArgs) Handles cmdNyukin.Click
        Try

            Dim kingaku As Long
            If Not Long.TryParse(Me.txtNyukin.Text, kingaku) OrElse kingaku <= 0 OrElse kingaku Mod 1000 <> 0 Then
                Call MsgBoxTop("入金額は1,000円単位で入力してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Call ShowZandaka()
            BoatRaceBet.Nyukin(kingaku)
            Call ShowZandaka()
            Me.txtNyukin.Text = ""

        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub

    Private Sub cmdSeisan_Click(sender As System.Object, e As System.EventArgs) Handles cmdSeisan.Click
        Try

            Call ShowZandaka()
            BoatRaceBet.Seisan()
            Call ShowZandaka()

        Catch ex As Exception
            ShowError(ex)
        End Try

    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Try

            Me.Close()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

End Class
