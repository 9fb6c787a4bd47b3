''' <summary>
''' Loads the race data from the data server into the database.
''' </summary>
Friend Class GetData

    ''' <summary>Fan-book period of a yyyyMMdd day: "yyyy1" for January to June, "yyyy2" for July to December.</summary>
    Public Function GetKikan(ByVal pKaisaibi As String) As String
        Return Mid(pKaisaibi, 1, 4) & If(CInt(Mid(pKaisaibi, 5, 2)) <= 6, "1", "2")
    End Function

    ''' <summary>The fan-book period before the one of the day.</summary>
    Public Function GetBFKikan(ByVal pKaisaibi As String) As String
        Dim kikan As String = GetKikan(pKaisaibi)
        If kikan.EndsWith("2") Then Return Mid(kikan, 1, 4) & "1"
        Return (CInt(Mid(kikan, 1, 4)) - 1).ToString() & "2"
    End Function

    ' TODO(issue 5): the downloads below are declared for the build only.
    Public Function ConfirmData(ByVal pKaisaibi As String) As Task
        Return Task.CompletedTask
    End Function

    Public Function BangumiDL(ByVal pKaisaibi As String) As Task
        Return Task.CompletedTask
    End Function

    Public Function FantechoDL(ByVal pKikan As String) As Task
        Return Task.CompletedTask
    End Function

    Public Sub UpdateDeadLineTimeShoriStart(ByVal pKaisaibi As String)
    End Sub

End Class
