Option Explicit On

''' <summary>
''' お知らせ: the licence server's notices given at start-up and the common message of the data
''' server. AppInitForm and MainForm (on a thread of its own) open it modal.
''' </summary>
Friend Class InformationForm

    ''' <summary>
    ''' The UTF-8 text at pUrl, with its lines ended by CRLF for the text box. A failed download gives
    ''' a short note instead.
    ''' </summary>
    Friend Shared Function GetMsgText(ByVal pUrl As String) As String
        Try
            Using wc As New System.Net.WebClient()
                'ヘッダーの設定
                wc.Headers.Add(WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_USER_AGENT_HEADERS_VALUE)
                wc.Headers.Add(WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_NAME, WebCtl.WEBCTL_CLIENT_CONTENT_TYPE_HEADERS_VALUE)
                wc.Encoding = System.Text.Encoding.UTF8
                Return Replace(Replace(wc.DownloadString(pUrl), vbCrLf, vbLf), vbLf, vbCrLf)
            End Using
        Catch ex As System.Net.WebException
            LogCom.LogFileWrite("メッセージの取得に失敗しました。" & pUrl & " " & ex.Message)
            Return "（メッセージを取得できませんでした。）"
        End Try
    End Function

    ''' <summary>The text shown: the start-up notices and the common message.</summary>
    Protected Overridable Function GetShowText() As String
        Dim msg As String = ""
        If StartupCommonNotice <> "" Then msg = msg & StartupCommonNotice & vbCrLf & vbCrLf
        If StartupIndividualNotice <> "" Then msg = msg & StartupIndividualNotice & vbCrLf & vbCrLf
        Return msg & GetMsgText(URL_MSG_COM)
    End Function

    Private Sub InformationForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon
            Me.txtMsg.Text = GetShowText()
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
