Option Explicit On


Imports System.Data.SQLite

''' <summary>
''' Window listing, for each race day, the number of bets, the stake, the payout and the balance,
''' read from the SQLite tables TohyoRireki and RaceKekka, with a total row at the end.
''' </summary>
Friend Class ShushiForm

    Private Sub ShushiForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon
            Call SetShushi()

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

    '----------------------------------------------------------------------------
    '　機能：投票履歴と結果から開催日ごとの収支と合計を表示
    '----------------------------------------------------------------------------
    Private Sub SetShushi()

        ' Each bet is joined to the result with the same day, venue, race, bet type and
        ' combination. A bet with no matching result counts as payout 0. Payout is haraimodoshi ×
        ' stake / 100: for example, 1,250 on a 300 yen bet gives 1,250 × 300 / 100 = 3,750.
        Dim sql As String = "SELECT t.kaisaibi, COUNT(*) AS tohyoSu, SUM(t.kingaku) AS kingaku, " &
                            "SUM(IFNULL(k.haraimodoshi, 0) * t.kingaku / 100) AS haraimodoshi " &
                            "FROM TohyoRireki t LEFT JOIN RaceKekka k ON k.kaisaibi=t.kaisaibi AND k.kaijyoNo=t.kaijyoNo " &
                            "AND k.raceNo=t.raceNo AND k.kenshu=t.kenshu AND k.kumiban=t.kumiban " &
                            "GROUP BY t.kaisaibi ORDER BY t.kaisaibi"
        Dim sumSu As Long = 0
        Dim sumKingaku As Long = 0
        Dim sumHaraimodoshi As Long = 0

        Me.lvwShushi.Items.Clear()
        Using cn As SQLiteConnection = DBManager.GetConnectDB()
            Using da As New SQLiteDataAdapter(sql, cn)
                Using ds As New DataTable()
                    da.Fill(ds)
                    For Each row As DataRow In ds.Rows
                        Dim kaisaibi As String = row("kaisaibi").ToString()
                        ' The day is cut into "yyyy/MM/dd" with Mid. A stored value shorter than
                        ' eight characters gives shorter pieces rather than an error.
                        AddRow(Mid(kaisaibi, 1, 4) & "/" & Mid(kaisaibi, 5, 2) & "/" & Mid(kaisaibi, 7, 2), CLng(row("tohyoSu")), CLng(row("kingaku")), CLng(row("haraimodoshi")))
                        ' The totals are summed in the same loop from the same values as the day
                        ' rows, so the total row always equals their sum.
                        sumSu = sumSu + CLng(row("tohyoSu"))
                        sumKingaku = sumKingaku + CLng(row("kingaku"))
                        sumHaraimodoshi = sumHaraimodoshi + CLng(row("haraimodoshi"))
                    Next
                End Using
            End Using
        End Using
        ' The total row is added even when there are no bets, and then shows zeros.
        AddRow("合計", sumSu, sumKingaku, sumHaraimodoshi)

    End Sub

    Private Sub AddRow(ByVal pText As String, ByVal pTohyoSu As Long, ByVal pKingaku As Long, ByVal pHaraimodoshi As Long)

        Dim item As New ListViewItem(pText)
        item.SubItems.Add(FormatNumber(pTohyoSu, 0))
        item.SubItems.Add(FormatNumber(pKingaku, 0))
        item.SubItems.Add(FormatNumber(pHaraimodoshi, 0))
        ' The balance column is payout minus stake. For example, 1,000 staked and 3,750 paid back
        ' shows 2,750.
        item.SubItems.Add(FormatNumber(pHaraimodoshi - pKingaku, 0))
        ' Only a loss is painted red; a balance of exactly zero keeps the default colour.
        If pHaraimodoshi - pKingaku < 0 Then item.ForeColor = System.Drawing.Color.Red
        Me.lvwShushi.Items.Add(item)

    End Sub

End Class
