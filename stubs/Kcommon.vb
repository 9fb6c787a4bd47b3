' Replacement for the outside library Kcommon, which cannot be had here. Only the members that
' BlueDolphin2 calls, written from its callers: the error report (log file and mail) and the
' progress window.
Imports System.IO
Imports System.Net.Mail

Namespace Kcommon

    Public Class ErrorCom

        Public Structure tSmtpMailInfo
            Dim toMailAddress As String
            Dim fromMailAddress As String
            Dim smtpServer As String
            Dim smtpServerAccount As String
            Dim smtpServerPassword As String
            Dim smtpPortNo As Integer
        End Structure

        Private ReadOnly appTitle As String
        Private ReadOnly appName As String
        Private ReadOnly userId As String
        Private ReadOnly mailInfo As tSmtpMailInfo
        Private ReadOnly ex As Exception
        Private ReadOnly note1 As String
        Private ReadOnly note2 As String

        Public Sub New(ByVal pAppTitle As String, ByVal pAppName As String, ByVal pUserId As String, ByVal pMailInfo As tSmtpMailInfo, ByVal pEx As Exception, ByVal pNote1 As String, ByVal pNote2 As String)
            appTitle = pAppTitle
            appName = pAppName
            userId = pUserId
            mailInfo = pMailInfo
            ex = pEx
            note1 = pNote1
            note2 = pNote2
        End Sub

        ''' <summary>
        ''' Appends the error to MyDocuments\app\Log\Error.log and mails it. Returns "1" when the mail
        ''' was sent, "0" otherwise; never throws.
        ''' </summary>
        Public Function LogWriteSend() As String
            Dim report As String = Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & appTitle & " user:" & userId & Environment.NewLine &
                                   If(ex Is Nothing, "", ex.GetType().FullName & ": " & ex.Message & Environment.NewLine & ex.StackTrace) & Environment.NewLine &
                                   note1 & note2 & Environment.NewLine
            Try
                Dim dir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), appName, "Log")
                Directory.CreateDirectory(dir)
                File.AppendAllText(Path.Combine(dir, "Error.log"), report)
            Catch
            End Try
            Try
                Using smtp As New SmtpClient(mailInfo.smtpServer, mailInfo.smtpPortNo)
                    smtp.Timeout = 10000
                    smtp.EnableSsl = (mailInfo.smtpPortNo <> 25)
                    If Not String.IsNullOrEmpty(mailInfo.smtpServerAccount) Then
                        smtp.Credentials = New System.Net.NetworkCredential(mailInfo.smtpServerAccount, mailInfo.smtpServerPassword)
                    End If
                    smtp.Send(mailInfo.fromMailAddress, mailInfo.toMailAddress, appTitle & " error report", report)
                End Using
                Return "1"
            Catch
                Return "0"
            End Try
        End Function

    End Class

    Public Class ProgressInfo

        Public ReadOnly Property Message As String

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(ByVal pMessage As String)
            Message = pMessage
        End Sub

    End Class

    ''' <summary>A small window that shows the last message reported through Progress.</summary>
    Public Class ProgressForm1
        Inherits Form

        Private ReadOnly lblMessage As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

        ''' <summary>Made on the thread that creates the form, so reports from any thread land on it.</summary>
        Public ReadOnly Property Progress As IProgress(Of ProgressInfo)

        Public Sub New(ByVal pTitle As String)
            Text = pTitle
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(320, 80)
            Controls.Add(lblMessage)
            Progress = New Progress(Of ProgressInfo)(Sub(p) lblMessage.Text = p.Message)
        End Sub

    End Class

End Namespace
