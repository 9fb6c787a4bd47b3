' A dialog that reports the database files in DBManager.DataBasePath and can wipe and rebuild
' them. On load, SetSize counts the files matching the database extension and sums their sizes for
' the label. After a Yes/No confirmation, the rebuild button deletes every matching file and calls
' DBManager.CheckCreateTable, then closes with OK. Closing through cmdClose returns Cancel, so the
' caller can tell whether a rebuild took place.
Option Explicit On


Imports System.IO
Imports System.Data.SQLite

Friend Class DataBaseMaintenanceForm

    Private Sub cmdClose_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdClose.Click
        Try

            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub SetSize()
        Try

            Dim sumCnt As Integer = 0
            Dim sumSize As Long = 0

            For Each ptf As String In System.IO.Directory.GetFiles(DBManager.DataBasePath, "*." & DBManager.DATABASE_EXTENSION)
                Dim pFi As FileInfo = New FileInfo(ptf)

                sumCnt = sumCnt + 1
                sumSize = sumSize + pFi.Length
            Next

            ' Bytes are divided twice by 1024 and shown with two decimals, so 3,145,728 bytes
            ' reads as 3.00 MB.
            Me.lblMsg.Text = ("データベース（" & sumCnt & "）合計サイズ：" & FormatNumber((sumSize / 1024 / 1024), 2) & " MB")

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub ButtonStatus(pEnable As Boolean)
        Try

            Me.cmdDbRestruct.Enabled = pEnable
            Me.cmdClose.Enabled = pEnable

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub DataBaseMaintenanceForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon
            Call SetSize()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdDbRestruct_Click(sender As System.Object, e As System.EventArgs) Handles cmdDbRestruct.Click
        Try

            If MsgBoxTop("全てのデータが削除されますが、よろしいですか？", APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                ' Disabling both buttons stops a second rebuild or a close from being started
                ' while files are being deleted.
                Call ButtonStatus(False)

                'データベース削除
                For Each ptf As String In System.IO.Directory.GetFiles(DBManager.DataBasePath, "*." & DBManager.DATABASE_EXTENSION)
                    ' File.Delete throws if a file is still held open, for example by an SQLite
                    ' connection; the Catch then reports it, and CheckCreateTable is not reached.
                    System.IO.File.Delete(ptf)
                Next

                'データベース作成
                Call DBManager.CheckCreateTable()

                Call MsgBoxTop("初期化が完了しました", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                ' OK is returned only on this path, after a completed rebuild.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            End If

        Catch ex As Exception
            Exception_Shori(ex)
        Finally
            ' Runs on success, failure and a declined confirmation, so the buttons are always
            ' re-enabled.
            Call ButtonStatus(True)
        End Try

    End Sub


End Class
