' Plain stand-in for the telephone-voting site that the outside library BoatRaceCom drives (the
' real site cannot be reached here). The account lives in memory for the life of the process; the
' errors carry the site's wording, which the program's error handling filters.
Namespace BoatRaceCom

    Public Class BoatRaceBet

        Private ReadOnly kind As String
        Private loggedIn As Boolean
        Private zandaka As Long

        Public Sub New(ByVal pKind As String)
            kind = pKind
        End Sub

        Public Function GetVersion() As String
            Return "StandIn-" & kind
        End Function

        Public Sub DriverEnd()
            loggedIn = False
        End Sub

        Public Sub Login(ByVal pKanyushaNo As String, ByVal pAnshoNo As String, ByVal pNinshoPassword As String, ByVal pTohyoPassword As String)
            loggedIn = False
            If String.IsNullOrEmpty(pKanyushaNo) Then Throw New Exception("加入者番号を入力してください。")
            If String.IsNullOrEmpty(pAnshoNo) Then Throw New Exception("暗証番号を入力してください。")
            If String.IsNullOrEmpty(pNinshoPassword) Then Throw New Exception("認証用パスワードを入力してください。")
            If String.IsNullOrEmpty(pTohyoPassword) Then Throw New Exception("投票用パスワードを入力してください。")
            loggedIn = True
        End Sub

        ''' <summary>Purchasable balance in yen.</summary>
        Public Function GetZandaka() As Long
            If Not loggedIn Then Throw New Exception("現在、ログインできません。")
            Return zandaka
        End Function

        Public Sub Nyukin(ByVal pYen As Long)
            If Not loggedIn OrElse pYen <= 0 OrElse pYen Mod 1000 <> 0 Then Throw New Exception("現在、入金できません")
            zandaka += pYen
        End Sub

        Public Sub Seisan()
            If Not loggedIn Then Throw New Exception("現在、精算できません")
            zandaka = 0
        End Sub

        Public Sub Tohyo(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As Integer, ByVal pKenshu As String, ByVal pKumiban As String, ByVal pYen As Long)
            If Not loggedIn Then Throw New Exception("現在、ログインできません。")
            If pYen <= 0 OrElse pYen Mod 100 <> 0 Then Throw New Exception("購入可能な金額ではありません。")
            If pYen > zandaka Then Throw New Exception("購入残高が不足しています。")
            zandaka -= pYen
        End Sub

    End Class

End Namespace
