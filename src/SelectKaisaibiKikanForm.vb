' TODO(issue 6): declared for the build only; the form itself is written under its issue.
Friend Class SelectKaisaibiKikanForm
    Inherits Form
    Public Sub New(ByVal pKaisaibiF As String, ByVal pKaisaibiT As String)
    End Sub
    Public Function GetKaisaiDateF() As String
        Return ""
    End Function

    Public Function GetKaisaiDateT() As String
        Return ""
    End Function
End Class
