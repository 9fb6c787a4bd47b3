Option Explicit On

''' <summary>特選情報１: the text of URL_MSG_TOKUSEN1, opened by MainForm on a thread of its own.</summary>
Friend Class MsgTokusen1Form

    Private Sub MsgTokusen1Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon
            Me.txtMsg.Text = InformationForm.GetMsgText(URL_MSG_TOKUSEN1)
            Me.txtMsg.Select(0, 0)

        Catch ex As Exception
            Exception_Shori(ex)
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
