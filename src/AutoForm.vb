' TODO(issue 8): declared for the build only; the form itself is written under its issue.
Friend Class AutoForm
    Inherits Form
    Public Sub New(ByVal pKaisaibiF As String, ByVal pKaisaibiT As String)
    End Sub

End Class
