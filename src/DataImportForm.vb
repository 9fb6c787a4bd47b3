Option Explicit On

''' <summary>
''' データ取込: the data lists of REG_USER_INFO "DataImportList" ("bangumi/yyyyMMdd" for a day's
''' programme, "fantecho/kikan" for a fan-book period); the checked ones are loaded with GetData.
''' </summary>
Friend Class DataImportForm

    Private Sub DataImportForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon
            ' Cleared so no status shows before the first import.
            Me.lblMsg.Text = ""

            Dim list As String = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "DataImportList", "")
            ' Removing CR before splitting on LF lets both CRLF and LF lists load; blank and
            ' space-only lines are skipped.
            For Each line As String In Split(Replace(list, vbCr, ""), vbLf)
                If Trim(line) <> "" Then Me.lstData.Items.Add(Trim(line))
            Next

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Locks the list and both buttons together, so nothing can be changed, started again or closed
    ''' by button during an import.
    ''' </summary>
    Private Sub ButtonStatus(pEnable As Boolean)
        Me.lstData.Enabled = pEnable
        Me.cmdImport.Enabled = pEnable
        Me.cmdClose.Enabled = pEnable
    End Sub

    Private Async Sub cmdImport_Click(sender As System.Object, e As System.EventArgs) Handles cmdImport.Click
        Try

            If Me.lstData.CheckedItems.Count = 0 Then
                Call MsgBoxTop("取込むデータを選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The controls are disabled before the first await, and the Finally re-enables them
            ' even after a failure.
            Call ButtonStatus(False)

            Dim gd As New GetData
            ' Copying the checked items to a list keeps the loop from reading CheckedItems while
            ' the awaits let the UI run.
            Dim items As List(Of String) = Me.lstData.CheckedItems.Cast(Of String)().ToList()
            ' Items load one after another. An exception stops the remaining items, while those
            ' already loaded stay stored.
            For i As Integer = 0 To items.Count - 1
                Me.lblMsg.Text = "取込中・・・（" & (i + 1) & "/" & items.Count & "）" & items(i)
                ' "bangumi/20261215" → the day's programme, "fantecho/20262" → the period's fan book.
                Dim item() As String = Split(items(i), "/")
                ' Items whose prefix is neither bangumi nor fantecho are skipped without a
                ' message.
                If item(0) = "bangumi" Then
                    Await gd.BangumiDL(item(1))
                ElseIf item(0) = "fantecho" Then
                    Await gd.FantechoDL(item(1))
                End If
            Next

            Me.lblMsg.Text = "取込が完了しました。"
            Call MsgBoxTop("データ取込が完了しました。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        Catch ex As Exception
            ' The status label shows the failure before the error is handled.
            Me.lblMsg.Text = "取込に失敗しました。"
            Exception_Shori(ex)
        Finally
            Call ButtonStatus(True)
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
