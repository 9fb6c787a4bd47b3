' Builds the BangumiInfo array for the date in _Kaisaibi, one entry per race, starting at index 1
' and ordered by denwaShimekiri, from RaceInfo joined with KaisaiInfo. A second pass loads each
' race's entrants from ShussoHyo into ShussoHyoInfo by teiban. For each entrant it also reads the
' newest FanTecho row whose kikan does not pass the value GetData.GetKikan gives for the date, and
' cuts fields out of its fixed-width naiyo text. It then ranks boat slots 1 to 6 on several
' statistics and on two computed scores, storing each boat's rank and, for some measures, a string
' of boat numbers in rank order. All queries share one SQLite connection, and any exception ends
' the load and is passed to Exception_Shori.
Imports System.Data.SQLite
Imports System.Text

Partial Friend Class MainForm
    Inherits Form


#Region "番組表示用情報読み込み"
    ''' <summary>
    ''' 番組表示用情報読み込み
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BangumiInfoRead()
        ' Every step, including the per-race rankings, runs inside this one Try, so a failure in
        ' any race stops the remaining races from being processed and the handler does not
        ' rethrow.
        Try
            Dim sql As New StringBuilder

            ' ShNumber is the teiban of the current ShussoHyo row and is used directly as the
            ' index into ShussoHyoInfo; HenshuCount and OtherCount are the two boat slots being
            ' compared in the ranking loops.
            Dim ShNumber As Integer
            Dim HenshuCount As Integer
            Dim OtherCount As Integer

            ' Each of these counters starts at 1 for the boat being ranked and is raised once for
            ' every other boat that places ahead of it, so the final value is that boat's rank.
            Dim NoryokuShisu1Jyuni As Integer
            Dim KinkyoZenkokuShoritsu1Jyuni As Integer
            Dim KibetsuZenkokuShoritsu1Jyuni As Integer
            Dim Motor2Ritsu1Jyuni As Integer
            Dim Boat2Ritsu1Jyuni As Integer
            Dim NoryokuChiA1Jyuni As Integer
            Dim NoryokuChiB1Jyuni As Integer
            Dim StartTiming1Jyuni As Integer

            ' KonSetsu1Value first holds the sum of the usable konSetsu results and then their
            ' average; KonSetsuSu counts how many results went into the sum.
            Dim KonSetsu1Value As Decimal
            Dim KonSetsuSu As Integer
            Dim LevelValue As Decimal

            ' During a ranking pass, ShisuNValueComp receives the boat number that ended up at
            ' rank N, so joining the six in order gives the boat numbers from first to last.
            Dim Shisu1ValueComp As String = ""
            Dim Shisu2ValueComp As String = ""
            Dim Shisu3ValueComp As String = ""
            Dim Shisu4ValueComp As String = ""
            Dim Shisu5ValueComp As String = ""
            Dim Shisu6ValueComp As String = ""

            Dim KikanStr As String

            ' KikanStr is computed once per load and used as the upper bound of every FanTecho
            ' lookup below, so all entrants on the date are matched against the same kikan.
            KikanStr = GetData.GetKikan(_Kaisaibi)

            'レース情報＋開催情報
            sql.Clear()
            ' This is a LEFT JOIN, so a race is loaded even without a KaisaiInfo row for its venue
            ' and date. Title and nichime then come back as DBNull and are read as "".
            sql.Append("SELECT RaceInfo.*,KaisaiInfo.nichime,KaisaiInfo.title from RaceInfo LEFT JOIN KaisaiInfo ON")
            sql.Append(" (RaceInfo.kaisaibi = KaisaiInfo.kaisaibi)")
            sql.Append(" AND (RaceInfo.kaijyoNo = KaisaiInfo.kaijyoNo)")
            sql.Append(" WHERE RaceInfo.kaisaibi=@kaisaibi ORDER BY RaceInfo.denwaShimekiri")

            ' Resetting to a single unused slot first means that if the query below throws, no
            ' race entries remain from an earlier load.
            ReDim BangumiInfo(0)

            Dim RaceinfoCount As Integer = 0

            Dim WrkNichime As String

            ' One connection serves the race query and every ShussoHyo and FanTecho query in the
            ' second pass, and it is disposed when this Using block ends.
            Using DBCon As SQLiteConnection = DBManager.GetConnectDB
                Using da As New SQLiteDataAdapter(sql.ToString, DBCon)
                    ' The date is bound as a parameter, so the RaceInfo.kaisaibi comparison is
                    ' made against _Kaisaibi exactly as given.
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                    Using dt As New DataTable
                        da.Fill(dt)
                        ' ReDim without Preserve discards the old contents; the upper bound equals
                        ' the row count, so races occupy indexes 1 to Count and index 0 stays
                        ' unused, and with no rows the second pass below never runs.
                        ReDim BangumiInfo(dt.Rows.Count)

                        ' RaceinfoCount always equals ii + 1 here, which maps row 0 to
                        ' BangumiInfo(1).
                        For ii As Integer = 0 To dt.Rows.Count - 1

                            RaceinfoCount = RaceinfoCount + 1

                            ' Initialize runs before any field is set, so whatever it assigns is
                            ' what remains in fields and ShussoHyoInfo slots that the later steps
                            ' do not fill.
                            BangumiInfo(RaceinfoCount).Initialize()

                            With BangumiInfo(RaceinfoCount)
                                .kaijyoNo = dt.Rows(ii)("kaijyoNo")
                                .kaijyoName = BoatRaceInfo.GetKaijyoName(.kaijyoNo)
                                .title = Trim(dt.Rows(ii)("title").ToString)
                                WrkNichime = Trim(dt.Rows(ii)("nichime").ToString)

                                ' A non-numeric or missing nichime becomes "0", which is below "1"
                                ' in the comparisons of the level calculation, so no earlier-day
                                ' results are used for that race.
                                If IsNumeric(WrkNichime) = True Then
                                    .nichime = WrkNichime
                                Else
                                    .nichime = "0"
                                End If
                                ' The label is built from the column text rather than from the
                                ' normalised .nichime, so for example "2" gives "2日目", while a
                                ' blank column gives only the suffix.
                                If .nichime = "1" Then
                                    .nichimeMoji = "初日"
                                Else
                                    .nichimeMoji = Trim(dt.Rows(ii)("nichime").ToString) & "日目"
                                End If
                                .raceNo = dt.Rows(ii)("raceNo")
                                .raceName = Trim(dt.Rows(ii)("raceName"))
                                ' The date string and the stored deadline text are joined into one
                                ' string, for example _Kaisaibi followed by "1530".
                                .denwaShimekiri = _Kaisaibi & dt.Rows(ii)("denwaShimekiri")
                                ' The deadline text is read as four characters HHMM, so "1530"
                                ' becomes "15:30".
                                .denwaShimekiriMoji = Mid(dt.Rows(ii)("denwaShimekiri"), 1, 2) & ":" & Mid(dt.Rows(ii)("denwaShimekiri"), 3, 2)
                            End With
                        Next
                    End Using
                End Using

                ' WK_Count is the highest race index, which is the number of races read above.
                Dim WK_Count As Integer = UBound(BangumiInfo)

                ' The second pass restarts at 1 because index 0 of BangumiInfo holds no race.
                RaceinfoCount = 1

                ' Each pass of this loop fills the entrants of one race and then computes every
                ' ranking for that race before moving on.
                Do While RaceinfoCount <= WK_Count
                    sql.Clear()
                    ' Ordering by teiban is not needed for placement, since each row is stored by
                    ' its own teiban; slots whose teiban has no row keep their initialised values.
                    sql.Append("SELECT * FROM ShussoHyo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo ORDER BY teiban ASC")

                    Using da1 As New SQLiteDataAdapter(sql.ToString, DBCon)
                        da1.SelectCommand.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                        da1.SelectCommand.Parameters.AddWithValue("@kaijyoNo", BangumiInfo(RaceinfoCount).kaijyoNo)
                        da1.SelectCommand.Parameters.AddWithValue("@raceNo", BangumiInfo(RaceinfoCount).raceNo)

                        Using dt1 As New DataTable
                            da1.Fill(dt1)

                            For j As Integer = 0 To dt1.Rows.Count - 1

                                ShNumber = dt1.Rows(j)("teiban")

                                ' Fields are written straight into the array element, so the
                                ' ShussoHyoInfo slot numbered by teiban must exist in the array
                                ' for this to succeed.
                                With BangumiInfo(RaceinfoCount).ShussoHyoInfo(ShNumber)
                                    .torokuBango = dt1.Rows(j)("torokuBango")
                                    .chumoku = "0"
                                    .senshuMei = dt1.Rows(j)("senshuMei")
                                    .kyubetsu = dt1.Rows(j)("kyubetsu")
                                    .nenrei = dt1.Rows(j)("nenrei")
                                    .taijyu = dt1.Rows(j)("taijyu")
                                    .shusshin = dt1.Rows(j)("shusshin")
                                    ' The rates are stored as formatted strings, for example 6.5
                                    ' becomes "6.50"; later steps parse them back with CDec for
                                    ' ranking and scoring.
                                    .zenkokuShoritsu = Format(dt1.Rows(j)("zenkokuShoritsu"), "#0.00")
                                    .zenkoku2ritsu = Format(dt1.Rows(j)("zenkoku2ritsu"), "#0.00")
                                    .tochiShoritsu = Format(dt1.Rows(j)("tochiShoritsu"), "#0.00")
                                    .tochi2ritsu = Format(dt1.Rows(j)("tochi2ritsu"), "#0.00")
                                    .motorbango = dt1.Rows(j)("motorbango")
                                    .motor2ritsu = Format(dt1.Rows(j)("motor2ritsu"), "#0.00")
                                    .boatbango = dt1.Rows(j)("boatbango")
                                    ' boat2ritsu uses a two-digit integer part, so 5.3 becomes
                                    ' "05.30"; CDec still reads it as 5.3, so ranking is
                                    ' unaffected.
                                    .boat2ritsu = Format(dt1.Rows(j)("boat2ritsu"), "#00.00")

                                    ' A null konsetsu becomes "", which IsNumeric rejects in the
                                    ' level calculation, so missing results are left out of the
                                    ' average rather than counted as zero.
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu11")) Then
                                        .konSetsu11 = dt1.Rows(j)("konsetsu11")
                                    Else
                                        .konSetsu11 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu12")) Then
                                        .konSetsu12 = dt1.Rows(j)("konsetsu12")
                                    Else
                                        .konSetsu12 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu21")) Then
                                        .konSetsu21 = dt1.Rows(j)("konsetsu21")
                                    Else
                                        .konSetsu21 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu22")) Then
                                        .konSetsu22 = dt1.Rows(j)("konsetsu22")
                                    Else
                                        .konSetsu22 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu31")) Then
                                        .konSetsu31 = dt1.Rows(j)("konsetsu31")
                                    Else
                                        .konSetsu31 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu32")) Then
                                        .konSetsu32 = dt1.Rows(j)("konsetsu32")
                                    Else
                                        .konSetsu32 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu41")) Then
                                        .konSetsu41 = dt1.Rows(j)("konsetsu41")
                                    Else
                                        .konSetsu41 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu42")) Then
                                        .konSetsu42 = dt1.Rows(j)("konsetsu42")
                                    Else
                                        .konSetsu42 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu51")) Then
                                        .konSetsu51 = dt1.Rows(j)("konsetsu51")
                                    Else
                                        .konSetsu51 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu52")) Then
                                        .konSetsu52 = dt1.Rows(j)("konsetsu52")
                                    Else
                                        .konSetsu52 = ""
                                    End If

                                    If Not IsDBNull(dt1.Rows(j)("konsetsu61")) Then
                                        .konSetsu61 = dt1.Rows(j)("konsetsu61")
                                    Else
                                        .konSetsu61 = ""
                                    End If
                                    If Not IsDBNull(dt1.Rows(j)("konsetsu62")) Then
                                        .konSetsu62 = dt1.Rows(j)("konsetsu62")
                                    Else
                                        .konSetsu62 = ""
                                    End If

                                    ' A null hayami is stored as "" like the konsetsu fields.
                                    If Not IsDBNull(dt1.Rows(j)("hayami")) Then
                                        .hayami = dt1.Rows(j)("hayami")
                                    Else
                                        .hayami = ""
                                    End If

                                    ' Reusing the shared StringBuilder here does not disturb the
                                    ' ShussoHyo query, because its adapter was built from a
                                    ' separate string and has already been filled.
                                    sql.Clear()
                                    sql.Append("SELECT * FROM FanTecho WHERE torokuBango=@torokuBango")
                                    ' Sorting by kikan descending with LIMIT 1 picks the newest
                                    ' FanTecho row not later than KikanStr, so the result has
                                    ' either zero rows or one.
                                    sql.Append(" AND kikan<=@kikan ORDER BY kikan DESC LIMIT 1")

                                    Using da2 As New SQLiteDataAdapter(sql.ToString, DBCon)
                                        ' The registration number is bound as text taken from the
                                        ' ShussoHyo row, so the match depends on
                                        ' FanTecho.torokuBango holding the same text form.
                                        da2.SelectCommand.Parameters.AddWithValue("@torokuBango", dt1.Rows(j)("torokuBango").ToString)
                                        da2.SelectCommand.Parameters.AddWithValue("@kikan", KikanStr)
                                        Using dt2 As New DataTable
                                            da2.Fill(dt2)

                                            If dt2.Rows.Count = 1 Then
                                                If Not IsDBNull(dt2.Rows(0)("naiyo")) Then
                                                    ' Converting to Shift-JIS bytes lets the fixed
                                                    ' positions below count bytes rather than
                                                    ' characters; full-width characters take two bytes
                                                    ' in that encoding, so the offsets would shift if
                                                    ' the string were sliced directly.
                                                    Dim naiyoBytes As Byte() =
                                                        Encoding.GetEncoding("shift-jis").GetBytes(
                                                            dt2.Rows(0)("naiyo"))
                                                    .sex = TypeChangeCom.byte2str(naiyoBytes, 45, 1)
                                                    .noryokuShisu = TypeChangeCom.byte2str(naiyoBytes, 167, 2)

                                                    ' A blank field is replaced with "00" so that the
                                                    ' later CDec calls in the ranking and in noryokuChiB
                                                    ' get a number, since CDec of an empty string
                                                    ' throws.
                                                    If .noryokuShisu = "" Then
                                                        .noryokuShisu = "00"
                                                    End If

                                                    ' yoseiki is only stored for display and takes no
                                                    ' part in any ranking or score here.
                                                    .yoseiki = TypeChangeCom.byte2str(naiyoBytes, 196, 3)
                                                    ' These four digits hold hundredths, for example
                                                    ' "0650" gives 6.50. A blank field, as for a newly
                                                    ' registered racer, gives 0.00.
                                                    .zenkokuKibShoRitsu = Format(Decimal.Divide(CDec(Val(TypeChangeCom.byte2str(naiyoBytes, 55, 4))), 100), "0.00")
                                                    ' These three digits hold hundredths of a second,
                                                    ' for example "017" gives 0.17. A blank field gives
                                                    ' 0.00, which the ranking puts last as it does "-.--".
                                                    .starttiming = Format(Decimal.Divide(CDec(Val(TypeChangeCom.byte2str(naiyoBytes, 76, 3))), 100), "0.00")
                                                Else
                                                    ' With no usable FanTecho text, the defaults keep
                                                    ' every later CDec call valid, and "-.--" makes the
                                                    ' start-timing ranking place this boat last.
                                                    .sex = ""
                                                    .noryokuShisu = "00"
                                                    .yoseiki = "000"
                                                    .zenkokuKibShoRitsu = "0.00"
                                                    .starttiming = "-.--"
                                                End If
                                            Else
                                                .sex = ""
                                                .noryokuShisu = "00"
                                                .yoseiki = "000"
                                                .zenkokuKibShoRitsu = "0.00"
                                                .starttiming = "-.--"
                                            End If

                                        End Using
                                    End Using

                                End With

                            Next j

                        End Using
                    End Using

                    ' The holders are cleared before each ranking that builds a race-level string.
                    Shisu1ValueComp = ""
                    Shisu2ValueComp = ""
                    Shisu3ValueComp = ""
                    Shisu4ValueComp = ""
                    Shisu5ValueComp = ""
                    Shisu6ValueComp = ""
                    ' For boat H, the rank is 1 plus the number of boats with a higher value plus
                    ' the number of lower-numbered boats with an equal value, so ties go to the
                    ' lower boat number and the six ranks are always 1 to 6 with no repeats. For
                    ' example, the values 5, 6, 5, 4, 7, 5 for boats 1 to 6 give ranks 3, 2, 4, 6,
                    ' 1, 5.
                    For HenshuCount = 1 To 6

                        NoryokuShisu1Jyuni = 1
                        OtherCount = 1
                        Do
                            If OtherCount <> HenshuCount Then
                                ' Only a strictly higher value from another boat pushes this boat
                                ' down; lower values leave the counter unchanged.
                                If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuShisu) < CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).noryokuShisu) Then
                                    NoryokuShisu1Jyuni = NoryokuShisu1Jyuni + 1
                                Else
                                    If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuShisu) = CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).noryokuShisu) Then
                                        ' This is the tie-break: an equal value counts against
                                        ' this boat only when the other boat has the smaller
                                        ' number.
                                        If OtherCount < HenshuCount Then
                                            NoryokuShisu1Jyuni = NoryokuShisu1Jyuni + 1
                                        End If
                                    End If
                                End If
                            End If
                            OtherCount = OtherCount + 1
                        Loop Until OtherCount > 6
                        BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuShisuJyuni = NoryokuShisu1Jyuni
                        ' Because the ranks form a permutation of 1 to 6, each of the six holders
                        ' is set exactly once per pass.
                        If NoryokuShisu1Jyuni = 1 Then Shisu1ValueComp = HenshuCount.ToString
                        If NoryokuShisu1Jyuni = 2 Then Shisu2ValueComp = HenshuCount.ToString
                        If NoryokuShisu1Jyuni = 3 Then Shisu3ValueComp = HenshuCount.ToString
                        If NoryokuShisu1Jyuni = 4 Then Shisu4ValueComp = HenshuCount.ToString
                        If NoryokuShisu1Jyuni = 5 Then Shisu5ValueComp = HenshuCount.ToString
                        If NoryokuShisu1Jyuni = 6 Then Shisu6ValueComp = HenshuCount.ToString
                    Next HenshuCount

                    ' With the example ranks above, the holders give "521364", the boat numbers
                    ' from first to last by noryokuShisu.
                    BangumiInfo(RaceinfoCount).noryokuShisuJyuni = Shisu1ValueComp & Shisu2ValueComp & Shisu3ValueComp & Shisu4ValueComp & Shisu5ValueComp & Shisu6ValueComp

                    Shisu1ValueComp = ""
                    Shisu2ValueComp = ""
                    Shisu3ValueComp = ""
                    Shisu4ValueComp = ""
                    Shisu5ValueComp = ""
                    Shisu6ValueComp = ""
                    For HenshuCount = 1 To 6
                        KinkyoZenkokuShoritsu1Jyuni = 1
                        OtherCount = 1
                        Do
                            If OtherCount <> HenshuCount Then
                                ' The same ranking is applied to zenkokuShoritsu, parsed back from
                                ' its "#0.00" text.
                                If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).zenkokuShoritsu) < CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).zenkokuShoritsu) Then
                                    KinkyoZenkokuShoritsu1Jyuni = KinkyoZenkokuShoritsu1Jyuni + 1
                                Else
                                    If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).zenkokuShoritsu) = CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).zenkokuShoritsu) Then
                                        If OtherCount < HenshuCount Then
                                            KinkyoZenkokuShoritsu1Jyuni = KinkyoZenkokuShoritsu1Jyuni + 1
                                        End If
                                    End If
                                End If
                            End If
                            OtherCount = OtherCount + 1
                        Loop Until OtherCount > 6
                        BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).kinkyoZenkokuShoritsuJyuni = KinkyoZenkokuShoritsu1Jyuni
                        If KinkyoZenkokuShoritsu1Jyuni = 1 Then Shisu1ValueComp = HenshuCount.ToString
                        If KinkyoZenkokuShoritsu1Jyuni = 2 Then Shisu2ValueComp = HenshuCount.ToString
                        If KinkyoZenkokuShoritsu1Jyuni = 3 Then Shisu3ValueComp = HenshuCount.ToString
                        If KinkyoZenkokuShoritsu1Jyuni = 4 Then Shisu4ValueComp = HenshuCount.ToString
                        If KinkyoZenkokuShoritsu1Jyuni = 5 Then Shisu5ValueComp = HenshuCount.ToString
                        If KinkyoZenkokuShoritsu1Jyuni = 6 Then Shisu6ValueComp = HenshuCount.ToString
                    Next HenshuCount

                    BangumiInfo(RaceinfoCount).kinkyoZenkokuShoritsuJyuni = Shisu1ValueComp & Shisu2ValueComp & Shisu3ValueComp & Shisu4ValueComp & Shisu5ValueComp & Shisu6ValueComp

                    Shisu1ValueComp = ""
                    Shisu2ValueComp = ""
                    Shisu3ValueComp = ""
                    Shisu4ValueComp = ""
                    Shisu5ValueComp = ""
                    Shisu6ValueComp = ""
                    For HenshuCount = 1 To 6
                        KibetsuZenkokuShoritsu1Jyuni = 1
                        OtherCount = 1
                        Do
                            If OtherCount <> HenshuCount Then
                                ' The same ranking is applied to zenkokuKibShoRitsu; boats with no
                                ' FanTecho data carry "0.00", so they sort below any positive
                                ' rate.
                                If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).zenkokuKibShoRitsu) < CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).zenkokuKibShoRitsu) Then
                                    KibetsuZenkokuShoritsu1Jyuni = KibetsuZenkokuShoritsu1Jyuni + 1
                                Else
                                    If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).zenkokuKibShoRitsu) = CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).zenkokuKibShoRitsu) Then
                                        If OtherCount < HenshuCount Then
                                            KibetsuZenkokuShoritsu1Jyuni = KibetsuZenkokuShoritsu1Jyuni + 1
                                        End If
                                    End If
                                End If
                            End If
                            OtherCount = OtherCount + 1
                        Loop Until OtherCount > 6
                        BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).kibetsuZenkokuShoritsuJyuni = KibetsuZenkokuShoritsu1Jyuni
                        If KibetsuZenkokuShoritsu1Jyuni = 1 Then Shisu1ValueComp = HenshuCount.ToString
                        If KibetsuZenkokuShoritsu1Jyuni = 2 Then Shisu2ValueComp = HenshuCount.ToString
                        If KibetsuZenkokuShoritsu1Jyuni = 3 Then Shisu3ValueComp = HenshuCount.ToString
                        If KibetsuZenkokuShoritsu1Jyuni = 4 Then Shisu4ValueComp = HenshuCount.ToString
                        If KibetsuZenkokuShoritsu1Jyuni = 5 Then Shisu5ValueComp = HenshuCount.ToString
                        If KibetsuZenkokuShoritsu1Jyuni = 6 Then Shisu6ValueComp = HenshuCount.ToString
                    Next HenshuCount
                    BangumiInfo(RaceinfoCount).kibetsuZenkokuShoritsuJyuni = Shisu1ValueComp & Shisu2ValueComp & Shisu3ValueComp & Shisu4ValueComp & Shisu5ValueComp & Shisu6ValueComp

                    'モーター２連対率
                    For HenshuCount = 1 To 6
                        ' The motor ranking stores only each boat's rank; no race-level string is
                        ' built, so the holders are not reset before it.
                        Motor2Ritsu1Jyuni = 1
                        OtherCount = 1
                        Do
                            If OtherCount <> HenshuCount Then
                                If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).motor2ritsu) < CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).motor2ritsu) Then
                                    Motor2Ritsu1Jyuni = Motor2Ritsu1Jyuni + 1
                                Else
                                    If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).motor2ritsu) = CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).motor2ritsu) Then
                                        If OtherCount < HenshuCount Then
                                            Motor2Ritsu1Jyuni = Motor2Ritsu1Jyuni + 1
                                        End If
                                    End If
                                End If
                            End If
                            OtherCount = OtherCount + 1
                        Loop Until OtherCount > 6
                        BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).motor2ritsuJyuni = Motor2Ritsu1Jyuni
                    Next HenshuCount

                    'ボート２連対率
                    For HenshuCount = 1 To 6
                        ' The boat ranking also stores only per-boat ranks, reading boat2ritsu
                        ' through CDec, which accepts the leading zero.
                        Boat2Ritsu1Jyuni = 1
                        OtherCount = 1
                        Do
                            If OtherCount <> HenshuCount Then
                                If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).boat2ritsu) < CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).boat2ritsu) Then
                                    Boat2Ritsu1Jyuni = Boat2Ritsu1Jyuni + 1
                                Else
                                    If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).boat2ritsu) = CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).boat2ritsu) Then
                                        If OtherCount < HenshuCount Then
                                            Boat2Ritsu1Jyuni = Boat2Ritsu1Jyuni + 1
                                        End If
                                    End If
                                End If
                            End If
                            OtherCount = OtherCount + 1
                        Loop Until OtherCount > 6
                        BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).boat2ritsuJyuni = Boat2Ritsu1Jyuni
                    Next HenshuCount

                    For HenshuCount = 1 To 6

                        With BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount)
                            ' The base score is ten times zenkokuShoritsu plus tochiShoritsu plus
                            ' a third of motor2ritsu; for example 6.50, 6.00 and 39.00 give 65 + 6
                            ' + 13 = 84.
                            LevelValue = CDec(.zenkokuShoritsu) * 10 _
                                      + CDec(.tochiShoritsu) _
                                      + CDec(.motor2ritsu) / 3
                            KonSetsuSu = 0
                            KonSetsu1Value = 0

                            ' nichime is a String, so these are string comparisons; for
                            ' single-digit day numbers they behave as numeric ones. On day "3"
                            ' only the day 1 and day 2 pairs are added, and konSetsu61 and
                            ' konSetsu62 are never used here.
                            If BangumiInfo(RaceinfoCount).nichime > "1" Then
                                If IsNumeric(.konSetsu11) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu11)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If
                                If IsNumeric(.konSetsu12) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu12)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If
                            End If
                            If BangumiInfo(RaceinfoCount).nichime > "2" Then
                                If IsNumeric(.konSetsu21) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu21)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If

                                If IsNumeric(.konSetsu22) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu22)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If
                            End If

                            If BangumiInfo(RaceinfoCount).nichime > "3" Then

                                If IsNumeric(.konSetsu31) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu31)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If

                                If IsNumeric(.konSetsu32) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu32)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If
                            End If

                            If BangumiInfo(RaceinfoCount).nichime > "4" Then
                                If IsNumeric(.konSetsu41) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu41)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If

                                If IsNumeric(.konSetsu42) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu42)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If
                            End If

                            If BangumiInfo(RaceinfoCount).nichime > "5" Then
                                If IsNumeric(.konSetsu51) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu51)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If

                                If IsNumeric(.konSetsu52) = True Then
                                    KonSetsu1Value = KonSetsu1Value + CDec(.konSetsu52)
                                    KonSetsuSu = KonSetsuSu + 1
                                End If
                            End If

                            ' Dividing by the count of numeric results averages only what was
                            ' present; with none, the average is set to 0.
                            If KonSetsuSu <> 0 Then
                                KonSetsu1Value = KonSetsu1Value / KonSetsuSu
                            Else
                                KonSetsu1Value = 0
                            End If

                            ' Lower averages raise the score: an average of 3 adds (10 - 3) * 5 =
                            ' 35, turning the example's 84 into 119, while an average of 0 adds
                            ' 50, more than any positive average adds.
                            LevelValue = LevelValue + (10 - KonSetsu1Value) * 5
                            BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuChiA = LevelValue
                            ' noryokuChiB adds noryokuShisu and zenkokuShoritsu to the same score,
                            ' so with noryokuShisu "52" the example gives 119 + 52 + 6.5 = 177.5.
                            BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuChiB = LevelValue + CDec(.noryokuShisu) + CDec(.zenkokuShoritsu)
                        End With
                    Next
                    Shisu1ValueComp = ""
                    Shisu2ValueComp = ""
                    Shisu3ValueComp = ""
                    Shisu4ValueComp = ""
                    Shisu5ValueComp = ""
                    Shisu6ValueComp = ""
                    '『　能力得点①　』
                    For HenshuCount = 1 To 6

                        NoryokuChiA1Jyuni = 1
                        OtherCount = 1
                        Do
                            If OtherCount <> HenshuCount Then
                                ' noryokuChiA and noryokuChiB are compared directly without CDec,
                                ' but otherwise ranked with the same rule and tie-break as the
                                ' earlier measures.
                                If BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuChiA < BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).noryokuChiA Then
                                    NoryokuChiA1Jyuni = NoryokuChiA1Jyuni + 1
                                Else
                                    If BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuChiA = BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).noryokuChiA Then
                                        If OtherCount < HenshuCount Then
                                            NoryokuChiA1Jyuni = NoryokuChiA1Jyuni + 1
                                        End If
                                    End If
                                End If
                            End If
                            OtherCount = OtherCount + 1
                        Loop Until OtherCount > 6
                        BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuChiAJyuni = NoryokuChiA1Jyuni
                        If NoryokuChiA1Jyuni = 1 Then Shisu1ValueComp = HenshuCount.ToString
                        If NoryokuChiA1Jyuni = 2 Then Shisu2ValueComp = HenshuCount.ToString
                        If NoryokuChiA1Jyuni = 3 Then Shisu3ValueComp = HenshuCount.ToString
                        If NoryokuChiA1Jyuni = 4 Then Shisu4ValueComp = HenshuCount.ToString
                        If NoryokuChiA1Jyuni = 5 Then Shisu5ValueComp = HenshuCount.ToString
                        If NoryokuChiA1Jyuni = 6 Then Shisu6ValueComp = HenshuCount.ToString

                    Next HenshuCount

                    ' The noryokuChiA order string is kept, and the holders are then cleared for
                    ' the noryokuChiB pass.
                    BangumiInfo(RaceinfoCount).noryokuChiAJyuni = Shisu1ValueComp & Shisu2ValueComp & Shisu3ValueComp & Shisu4ValueComp & Shisu5ValueComp & Shisu6ValueComp
                    Shisu1ValueComp = ""
                    Shisu2ValueComp = ""
                    Shisu3ValueComp = ""
                    Shisu4ValueComp = ""
                    Shisu5ValueComp = ""
                    Shisu6ValueComp = ""

                    For HenshuCount = 1 To 6

                        NoryokuChiB1Jyuni = 1
                        OtherCount = 1
                        Do
                            If OtherCount <> HenshuCount Then
                                If BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuChiB < BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).noryokuChiB Then
                                    NoryokuChiB1Jyuni = NoryokuChiB1Jyuni + 1
                                Else
                                    If BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuChiB = BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).noryokuChiB Then
                                        If OtherCount < HenshuCount Then
                                            NoryokuChiB1Jyuni = NoryokuChiB1Jyuni + 1
                                        End If
                                    End If
                                End If
                            End If
                            OtherCount = OtherCount + 1
                        Loop Until OtherCount > 6
                        BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).noryokuChiBJyuni = NoryokuChiB1Jyuni
                        If NoryokuChiB1Jyuni = 1 Then Shisu1ValueComp = HenshuCount.ToString
                        If NoryokuChiB1Jyuni = 2 Then Shisu2ValueComp = HenshuCount.ToString
                        If NoryokuChiB1Jyuni = 3 Then Shisu3ValueComp = HenshuCount.ToString
                        If NoryokuChiB1Jyuni = 4 Then Shisu4ValueComp = HenshuCount.ToString
                        If NoryokuChiB1Jyuni = 5 Then Shisu5ValueComp = HenshuCount.ToString
                        If NoryokuChiB1Jyuni = 6 Then Shisu6ValueComp = HenshuCount.ToString

                    Next HenshuCount

                    ' The noryokuChiB order string is built the same way as the others.
                    BangumiInfo(RaceinfoCount).noryokuChiBJyuni = Shisu1ValueComp & Shisu2ValueComp & Shisu3ValueComp & Shisu4ValueComp & Shisu5ValueComp & Shisu6ValueComp
                    '↓↓■■■　STARTTIMING　■■■

                    For HenshuCount = 1 To 6
                        ' Start timing ranks the smaller value first and treats a non-numeric or
                        ' zero value as unusable; unlike the other rankings it can repeat ranks
                        ' and skip others.
                        StartTiming1Jyuni = 1
                        OtherCount = 1
                        Do
                            If OtherCount <> HenshuCount Then
                                ' A boat whose own value is unusable is counted behind every other
                                ' boat, so it always gets rank 6, and several such boats all share
                                ' rank 6.
                                If IsNumeric(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).starttiming) = True Then
                                    If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).starttiming) <> 0 Then
                                        ' A usable boat is never pushed down by an unusable one,
                                        ' so usable boats take ranks 1 upward among themselves.
                                        If IsNumeric(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).starttiming) = True Then
                                            If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).starttiming) <> 0 Then
                                                ' For two usable values, the larger one ranks lower,
                                                ' and an equal value counts against the boat with
                                                ' the larger number.
                                                If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).starttiming) > CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).starttiming) Then
                                                    StartTiming1Jyuni = StartTiming1Jyuni + 1
                                                Else
                                                    If CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).starttiming) = CDec(BangumiInfo(RaceinfoCount).ShussoHyoInfo(OtherCount).starttiming) Then
                                                        If OtherCount < HenshuCount Then
                                                            StartTiming1Jyuni = StartTiming1Jyuni + 1
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Else
                                        StartTiming1Jyuni = StartTiming1Jyuni + 1
                                    End If
                                Else
                                    StartTiming1Jyuni = StartTiming1Jyuni + 1
                                End If
                            End If
                            OtherCount = OtherCount + 1
                        Loop Until OtherCount > 6
                        ' For example, the values 0.15, "-.--", 0.12, 0.15, 0.00 and 0.20 for
                        ' boats 1 to 6 give ranks 2, 6, 1, 3, 6, 4, with no rank 5; no race-level
                        ' string is built for this measure.
                        BangumiInfo(RaceinfoCount).ShussoHyoInfo(HenshuCount).starttimingJyuni = StartTiming1Jyuni
                    Next HenshuCount

                    '↑↑■■■　STARTTIMING　■■■

                    RaceinfoCount = RaceinfoCount + 1
                Loop

            End Using

        Catch ex As Exception
            ' Races after the one that failed keep only the fields set in the first pass, and
            ' earlier races keep everything computed for them.
            Call Exception_Shori(ex)
        End Try
    End Sub
#End Region


End Class
