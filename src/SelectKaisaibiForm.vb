' TODO(issue 6): declared for the build only; the form itself is written under its issue.
Friend Class SelectKaisaibiForm
    Inherits Form
    Public Sub New(ByVal pKaisaibi As String)
    End Sub
    Public Function GetKaisaiDate() As String
        Return ""
    End Function
End Class
