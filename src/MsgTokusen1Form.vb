Option Explicit On

''' <summary>特選情報１: the text of URL_MSG_TOKUSEN1, in the window of the notices; MainForm opens it on a thread of its own.</summary>
Friend Class MsgTokusen1Form
    Inherits InformationForm

    Public Sub New()
        MyBase.New()
        Me.Name = "MsgTokusen1Form"
        Me.Text = "特選情報１"
    End Sub

    Protected Overrides Function GetShowText() As String
        Return GetMsgText(URL_MSG_TOKUSEN1)
    End Function

End Class
