Option Explicit On

''' <summary>特選情報２: the text of URL_MSG_TOKUSEN2, in the window of the notices; MainForm opens it on a thread of its own.</summary>
Friend Class MsgTokusen2Form
    Inherits InformationForm

    Public Sub New()
        MyBase.New()
        Me.Name = "MsgTokusen2Form"
        Me.Text = "特選情報２"
    End Sub

    Protected Overrides Function GetShowText() As String
        Return GetMsgText(URL_MSG_TOKUSEN2)
    End Function

End Class
