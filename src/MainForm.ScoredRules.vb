' Marks recommended races on the form by scoring each race in the BangumiInfo list and ticking the
' chosen ones through SetRaceCheckON. Both OsusumeRace methods follow the same order. They clear
' all checks and every autoSelect flag, set autoSelect to 1 for races that pass their own entry
' rules, then thin the candidates by deadline time. Finally they tick the survivors and show a
' message when none remain. The autoSelect field is the only state passed between these passes, so
' the passes must stay in this order. SaveRegKaijyo saves one venue's race checkboxes to the
' current-user registry as a string of '0' and '1' characters.
Partial Friend Class MainForm
	Inherits System.Windows.Forms.Form

	'番組情報

	'おすすめレースを着色
	Private Sub OsusumeRace4()

		' Builds hiCount from six spread tests, each with its own threshold: ability index,
		' national win rate and a composite score, each measured over the top four boats and over
		' all six. Only races with hiCount of 0 or 1 go on to the class and rank filters.
		Try

			' Clears the ticks left by any earlier run, so only this run's picks end up shown.
			SetAllRaceCheckOFF()

			Dim autoSelectCount As Integer = 0

			Dim avgLevel, totalLevel, AddTotalLevel As Decimal
			Dim overCount, m As Integer
			Dim avgKonsetu, avgZen As Decimal
			Dim varLevel, varZen As Decimal

			Dim totalPoint() As Decimal
			Dim totalPoint_now As Decimal

			Dim saigo_So1 As String
			Dim saigo_So2 As String
			Dim saigo_Funsu As Integer
			Dim saigo_DenwaShimekiri As String

			Dim a1Count As Integer

			Dim hiCount, calcCount As Integer

			' BangumiInfo is treated as 1-based. Every flag is reset so the later passes see only
			' this run's results.
			For rn As Integer = 1 To UBound(BangumiInfo)
				BangumiInfo(rn).autoSelect = 0
			Next

			ReDim totalPoint(6)

			'おすすめレース絞込み
			For rn As Integer = 1 To UBound(BangumiInfo)
				'異常値をはじくための変数
				hiCount = 0

				'不特定の特徴を持つレースを推奨レースとする
				'能力指数の分散が少ないほど高評価
				'全国勝率の分散が少ないほど高評価
				'急所の3連Aペアの数量が多いほど高評価
				'舟券になる可能性が多いほど高評価


				'能力指数の平均を求める -----------------------
				totalLevel = 0
				AddTotalLevel = 0
				' overCount is the boat's 1-based rank in descending order, with ties going to the
				' lower boat number. For example, values 50,60,60,40,70,30 give boat 2 rank 2 and
				' boat 3 rank 3.
				For bn As Integer = 1 To 6
					'数量で異常値か判定
					overCount = 1
					For m = 1 To 6
						If bn = m Then
							'無視
						Else
							If CDec(BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu) < CDec(BangumiInfo(rn).ShussoHyoInfo(m).noryokuShisu) Then
								overCount = overCount + 1
							ElseIf CDec(BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu) = CDec(BangumiInfo(rn).ShussoHyoInfo(m).noryokuShisu) Then
								If m < bn Then overCount = overCount + 1
							End If
						End If
					Next
					' Ranks 5 and 6, the two lowest values, are left out of the four-boat sum.
					' Every boat still goes into the six-boat sum.
					If overCount > 4 Then
						'異常
					Else
						If BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu <> "" Then
							totalLevel = totalLevel + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu)
						End If
					End If
					AddTotalLevel = AddTotalLevel + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu)
				Next

				' The divisor is always 4, even when an empty value was skipped above.
				avgLevel = totalLevel / 4
				avgZen = AddTotalLevel / 6

				'能力指数の分散を求める ------------------------------
				varLevel = 0
				varZen = 0
				For bn As Integer = 1 To 6
					'数量で異常値か判定
					overCount = 1
					For m = 1 To 6
						If bn = m Then
							'無視
						Else
							If CDec(BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu) < CDec(BangumiInfo(rn).ShussoHyoInfo(m).noryokuShisu) Then
								overCount = overCount + 1
							ElseIf CDec(BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu) = CDec(BangumiInfo(rn).ShussoHyoInfo(m).noryokuShisu) Then
								If m < bn Then overCount = overCount + 1
							End If
						End If
					Next
					If overCount > 4 Then
						'異常
					Else
						If BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu <> "" Then
							varLevel = varLevel + ((CDec(BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu) - avgLevel) ^ 2)
						End If
					End If
					varZen = varZen + ((CDec(BangumiInfo(rn).ShussoHyoInfo(bn).noryokuShisu) - avgZen) ^ 2)
				Next

				varLevel = varLevel / 4
				varZen = varZen / 6

				' A variance under 10 counts as a small spread. Each small spread adds one to
				' hiCount.
				If varLevel < 10 Then hiCount = hiCount + 1
				If varZen < 10 Then hiCount = hiCount + 1

				'全国勝率の平均を求める -----------------------
				totalLevel = 0
				AddTotalLevel = 0
				For bn As Integer = 1 To 6
					'数量で異常値か判定
					overCount = 1
					For m = 1 To 6
						If bn = m Then
							'無視
						Else
							If CDec(BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu) < CDec(BangumiInfo(rn).ShussoHyoInfo(m).zenkokuShoritsu) Then
								overCount = overCount + 1
							ElseIf CDec(BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu) = CDec(BangumiInfo(rn).ShussoHyoInfo(m).zenkokuShoritsu) Then
								If m < bn Then overCount = overCount + 1
							End If
						End If
					Next
					If overCount > 4 Then
						'異常
					Else
						If BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu <> "" Then
							totalLevel = totalLevel + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu)
						End If
					End If

					AddTotalLevel = AddTotalLevel + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu)
				Next

				avgLevel = totalLevel / 4
				avgZen = AddTotalLevel / 6

				'全国勝率の分散を求める ------------------------------
				varLevel = 0
				varZen = 0
				For bn As Integer = 1 To 6
					'数量で異常値か判定
					overCount = 1
					For m = 1 To 6
						If bn = m Then
							'無視
						Else
							If CDec(BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu) < CDec(BangumiInfo(rn).ShussoHyoInfo(m).zenkokuShoritsu) Then
								overCount = overCount + 1
							ElseIf CDec(BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu) = CDec(BangumiInfo(rn).ShussoHyoInfo(m).zenkokuShoritsu) Then
								If m < bn Then overCount = overCount + 1
							End If
						End If
					Next
					If overCount > 4 Then
						'異常
					Else
						If BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu <> "" Then
							varLevel = varLevel + ((CDec(BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu) - avgLevel) ^ 2)
						End If
					End If
					varZen = varZen + ((CDec(BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu) - avgZen) ^ 2)
				Next

				varLevel = varLevel / 4
				varZen = varZen / 6

				' Win rates use a much tighter threshold of 0.5.
				If varLevel < 0.5 Then hiCount = hiCount + 1
				If varZen < 0.5 Then hiCount = hiCount + 1

				' Builds one composite score per boat in totalPoint(1..6), so index 0 is not used.
				For bn As Integer = 1 To 6

					'得点 ＝ 全国勝率×10＋当地勝率＋モーター2連対率÷3
					totalPoint_now = (CDec(BangumiInfo(rn).ShussoHyoInfo(bn).zenkokuShoritsu) * 10) +
					CDec(BangumiInfo(rn).ShussoHyoInfo(bn).tochiShoritsu) +
					(CDec(BangumiInfo(rn).ShussoHyoInfo(bn).motor2ritsu) / 3)

					calcCount = 0
					avgKonsetu = 0
					' nichime is compared as a string, so this works for single-digit day values.
					' On day 3, only the results of days 1 and 2 (konSetsu11, 12, 21 and 22) are
					' averaged. Non-numeric entries are skipped.
					If BangumiInfo(rn).nichime > "1" Then
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu11) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu11)
							calcCount = calcCount + 1
						End If
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu12) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu12)
							calcCount = calcCount + 1
						End If
					End If
					If BangumiInfo(rn).nichime > "2" Then
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu21) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu21)
							calcCount = calcCount + 1
						End If
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu22) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu22)
							calcCount = calcCount + 1
						End If
					End If
					If BangumiInfo(rn).nichime > "3" Then
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu31) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu31)
							calcCount = calcCount + 1
						End If
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu32) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu32)
							calcCount = calcCount + 1
						End If
					End If
					If BangumiInfo(rn).nichime > "4" Then
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu41) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu41)
							calcCount = calcCount + 1
						End If
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu42) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu42)
							calcCount = calcCount + 1
						End If
					End If
					If BangumiInfo(rn).nichime > "5" Then
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu51) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu51)
							calcCount = calcCount + 1
						End If
						If IsNumeric(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu52) Then
							avgKonsetu = avgKonsetu + CDec(BangumiInfo(rn).ShussoHyoInfo(bn).konSetsu52)
							calcCount = calcCount + 1
						End If
					End If
					' With no numeric result, the average is 0, which gives the largest correction
					' of +50.
					If calcCount <> 0 Then
						avgKonsetu = avgKonsetu / calcCount
					Else
						avgKonsetu = 0
					End If

					'得点の補正
					totalPoint_now = totalPoint_now + ((10 - avgKonsetu) * 5)

					' For example, a national rate of 6.50 gives 65. Add a local rate of 7.00 and
					' a motor rate of 45 divided by 3 (15) to get 87. An average result of 2.5
					' then adds (10−2.5)×5 = 37.5, for 124.5.
					totalPoint(bn) = totalPoint_now
				Next

				'数量で異常値か判定
				totalLevel = 0
				AddTotalLevel = 0
				' Uses the same top-four and all-six split as above, now on the composite score.
				For bn As Integer = 1 To 6
					overCount = 1
					For m = 1 To 6
						If bn = m Then
							'無視
						Else
							If totalPoint(bn) < totalPoint(m) Then
								overCount = overCount + 1
							ElseIf totalPoint(bn) = totalPoint(m) Then
								If m < bn Then overCount = overCount + 1
							End If
						End If
					Next
					If overCount > 4 Then
						'異常
					Else
						totalLevel = totalLevel + totalPoint(bn)
					End If
					AddTotalLevel = AddTotalLevel + totalPoint(bn)
				Next

				avgLevel = totalLevel / 4
				avgZen = AddTotalLevel / 6

				'分散を求める
				varLevel = 0
				varZen = 0
				For bn As Integer = 1 To 6

					'数量で異常値か判定
					overCount = 1
					For m = 1 To 6
						If bn = m Then
							'無視
						Else
							If totalPoint(bn) < totalPoint(m) Then
								overCount = overCount + 1
							ElseIf totalPoint(bn) = totalPoint(m) Then
								If m < bn Then overCount = overCount + 1
							End If
						End If
					Next
					If overCount > 4 Then
						'異常
					Else
						varLevel = varLevel + ((totalPoint(bn) - avgLevel) ^ 2)
					End If

					varZen = varZen + ((totalPoint(bn) - avgZen) ^ 2)
				Next

				varLevel = varLevel / 4
				varZen = varZen / 6

				' Scores have a larger scale, so the small-spread threshold here is 100.
				If varLevel < 100 Then hiCount = hiCount + 1
				If varZen < 100 Then hiCount = hiCount + 1

				If hiCount = 0 Or hiCount = 1 Then

					' A candidate is dropped in three cases. The first is when the first character
					' of noryokuChiBJyuni is "6". The second is when three or more boats are class
					' A1. The third is when the top two boats in kinkyoZenkokuShoritsuJyuni are
					' both A1 and their national rates are within 0.6.
					BangumiInfo(rn).autoSelect = 1

					'能力ランクに6があればはじく
					If Mid(BangumiInfo(rn).noryokuChiBJyuni, 1, 1) = "6" Then
						BangumiInfo(rn).autoSelect = 0
					Else

						'競争力ランク
						'A1が3艇以上ならはじく
						a1Count = 0
						For bn As Integer = 1 To 6
							If BangumiInfo(rn).ShussoHyoInfo(bn).kyubetsu = "A1" Then
								a1Count = a1Count + 1
							End If
						Next
						' The rank string's first and second characters are read as boat numbers
						' from 1 to 6, which index ShussoHyoInfo.
						If a1Count >= 3 Then
							BangumiInfo(rn).autoSelect = 0
						Else
							'1、2位がA1である
							If BangumiInfo(rn).ShussoHyoInfo(CInt(Mid(BangumiInfo(rn).kinkyoZenkokuShoritsuJyuni, 1, 1))).kyubetsu = "A1" AndAlso
							BangumiInfo(rn).ShussoHyoInfo(CInt(Mid(BangumiInfo(rn).kinkyoZenkokuShoritsuJyuni, 2, 1))).kyubetsu = "A1" Then

								'1位と2位の差が○未満ならはじく
								If (CDec(BangumiInfo(rn).ShussoHyoInfo(CInt(Mid(BangumiInfo(rn).kinkyoZenkokuShoritsuJyuni, 1, 1))).zenkokuShoritsu) - CDec(BangumiInfo(rn).ShussoHyoInfo(CInt(Mid(BangumiInfo(rn).kinkyoZenkokuShoritsuJyuni, 2, 1))).zenkokuShoritsu)) < 0.6 Then
									BangumiInfo(rn).autoSelect = 0
								End If
							End If
						End If
					End If
				Else
					BangumiInfo(rn).autoSelect = 0
				End If
			Next

			'締切時間
			saigo_So1 = "09"
			saigo_So2 = "00"

			' Kept races must be at least 25 minutes apart. Races whose deadline is before 0900
			' are dropped.
			saigo_Funsu = 25

			saigo_DenwaShimekiri = ""

			For rn As Integer = 1 To UBound(BangumiInfo)

				' Characters 9–12 of denwaShimekiri are read as HHMM. Comparing fixed-width
				' strings against "0900" orders them the same as comparing times.
				If BangumiInfo(rn).autoSelect = 1 Then

					'締切時刻が○時○分以降か
					If Mid(BangumiInfo(rn).denwaShimekiri, 9, 4) < saigo_So1 & saigo_So2 Then
						BangumiInfo(rn).autoSelect = 0
					Else

						' The first kept race in list order sets the reference time. Later races
						' are measured against the most recently kept race, across all venues.
						If saigo_DenwaShimekiri = "" Then
							saigo_DenwaShimekiri = Mid(BangumiInfo(rn).denwaShimekiri, 9, 4)
						Else

							'締切間隔が○分以上か
							If (CInt(Mid(BangumiInfo(rn).denwaShimekiri, 9, 2)) * 60 + CInt(Mid(BangumiInfo(rn).denwaShimekiri, 11, 2)) - (CInt(Mid(saigo_DenwaShimekiri, 1, 2)) * 60 + CInt(Mid(saigo_DenwaShimekiri, 3, 2)))) < saigo_Funsu Then
								' For example, with a reference of 1030, a race at 1050 gives
								' 650−630 = 20 minutes and is dropped. A race at 1100 gives 30 and
								' becomes the new reference. A race earlier than the reference
								' gives a negative gap and is also dropped.
								BangumiInfo(rn).autoSelect = 0
							Else
								saigo_DenwaShimekiri = Mid(BangumiInfo(rn).denwaShimekiri, 9, 4)
							End If
						End If
					End If
				End If
			Next

			'自動設定レース表示
			For rn As Integer = 1 To UBound(BangumiInfo)

				If BangumiInfo(rn).autoSelect = 1 Then
					' A race is ticked by venue number and race number. autoSelectCount records
					' whether anything was chosen.
					SetRaceCheckON(BangumiInfo(rn).kaijyoNo, BangumiInfo(rn).raceNo)
					autoSelectCount = autoSelectCount + 1
				End If
			Next

			' When no race survives, the user is told, so the form is not simply left with nothing
			' checked.
			If autoSelectCount = 0 Then
				AppProgramAdmin.MsgBoxTop(MSG_OSUSUME_RACE_NASHI, AppProgramAdmin.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			End If

		Catch ex As Exception

			' Any exception goes to the shared handler. The checks cleared at the start stay
			' cleared.
			AppProgramAdmin.Exception_Shori(ex)

		End Try
	End Sub


	'おすすめレースを着色
	Private Sub OsusumeRace5()

		' Picks races where boats' term-based and recent national-rate ranks agree for ranks 1 to
		' 4. It then applies the same deadline filter as OsusumeRace4 with a 15-minute gap.
		Try

			SetAllRaceCheckOFF()

			Dim autoSelectCount As Integer = 0


			Dim totalPoint As Integer

			Dim saigo_So1 As String
			Dim saigo_So2 As String
			Dim saigo_Funsu As Integer
			Dim saigo_DenwaShimekiri As String

			For rn As Integer = 1 To UBound(BangumiInfo)
				BangumiInfo(rn).autoSelect = 0
			Next

			'おすすめレース絞込み
			For rn As Integer = 1 To UBound(BangumiInfo)
				'期別全国勝率順位と近況全国勝率順位が1～4位で一致すれば候補に入れる
				totalPoint = 0

				' Each boat adds 1 when both of its ranks are the same value from 1 to 4. A match
				' at rank 1 counts only for boats 1 to 3.
				For bn As Integer = 1 To 6

					If BangumiInfo(rn).ShussoHyoInfo(bn).kibetsuZenkokuShoritsuJyuni = 1 Then
						If BangumiInfo(rn).ShussoHyoInfo(bn).kinkyoZenkokuShoritsuJyuni = 1 Then
							If bn <= 3 Then
								totalPoint = totalPoint + 1
							End If
						End If
					End If

					If BangumiInfo(rn).ShussoHyoInfo(bn).kibetsuZenkokuShoritsuJyuni = 2 Then
						If BangumiInfo(rn).ShussoHyoInfo(bn).kinkyoZenkokuShoritsuJyuni = 2 Then
							totalPoint = totalPoint + 1
						End If
					End If

					If BangumiInfo(rn).ShussoHyoInfo(bn).kibetsuZenkokuShoritsuJyuni = 3 Then
						If BangumiInfo(rn).ShussoHyoInfo(bn).kinkyoZenkokuShoritsuJyuni = 3 Then
							totalPoint = totalPoint + 1
						End If
					End If

					If BangumiInfo(rn).ShussoHyoInfo(bn).kibetsuZenkokuShoritsuJyuni = 4 Then
						If BangumiInfo(rn).ShussoHyoInfo(bn).kinkyoZenkokuShoritsuJyuni = 4 Then
							totalPoint = totalPoint + 1
						End If
					End If
				Next

				' If each rank is held by one boat, a total of 4 means all four ranks match. Any
				' other total leaves the race unselected.
				If totalPoint = 4 Then
					BangumiInfo(rn).autoSelect = 1
				End If

			Next

			'締切時間
			saigo_So1 = "09"
			saigo_So2 = "00"

			' The gap is 15 minutes here, compared with 25 in OsusumeRace4.
			saigo_Funsu = 15

			saigo_DenwaShimekiri = ""

			' Characters 9–12 are read as HHMM, races before 0900 are dropped, and gaps are
			' measured from the last kept race in list order.
			For rn As Integer = 1 To UBound(BangumiInfo)

				If BangumiInfo(rn).autoSelect = 1 Then

					'締切時刻が○時○分以降か
					If Mid(BangumiInfo(rn).denwaShimekiri, 9, 4) < saigo_So1 & saigo_So2 Then
						BangumiInfo(rn).autoSelect = 0
					Else

						If saigo_DenwaShimekiri = "" Then
							saigo_DenwaShimekiri = Mid(BangumiInfo(rn).denwaShimekiri, 9, 4)
						Else

							'締切間隔が○分以上か
							If (CInt(Mid(BangumiInfo(rn).denwaShimekiri, 9, 2)) * 60 + CInt(Mid(BangumiInfo(rn).denwaShimekiri, 11, 2)) - (CInt(Mid(saigo_DenwaShimekiri, 1, 2)) * 60 + CInt(Mid(saigo_DenwaShimekiri, 3, 2)))) < saigo_Funsu Then
								BangumiInfo(rn).autoSelect = 0
							Else
								saigo_DenwaShimekiri = Mid(BangumiInfo(rn).denwaShimekiri, 9, 4)
							End If
						End If
					End If
				End If
			Next

			'自動設定レース表示
			For rn As Integer = 1 To UBound(BangumiInfo)

				If BangumiInfo(rn).autoSelect = 1 Then
					SetRaceCheckON(BangumiInfo(rn).kaijyoNo, BangumiInfo(rn).raceNo)
					autoSelectCount = autoSelectCount + 1
				End If
			Next

			If autoSelectCount = 0 Then
				AppProgramAdmin.MsgBoxTop(MSG_OSUSUME_RACE_NASHI, AppProgramAdmin.APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			End If

		Catch ex As Exception

			AppProgramAdmin.Exception_Shori(ex)

		End Try
	End Sub

	'場のレース選択をレジストリに保存
	Private Sub SaveRegKaijyo(ByVal pIndex As Integer)

		' The registry keys take pIndex padded to two digits, so venue 5 writes "Kaijyo05" and
		' "Kaijyo05Race".
		Try

			'目標（場）の入力をレジストリに保存
			Dim strAutoSetJyoInput As String = ""

			' When the venue is unchecked, nothing is written and any earlier saved values stay.
			If chkKaijyo(pIndex).CheckState = CheckState.Checked Then

				' There is one character per race number from 1 to GetMaxRaceSu. For example, with
				' 12 races and races 1 and 3 checked, the string is "101000000000".
				For raceNo As Integer = 1 To AppProgramAdmin.BoatRaceInfo.GetMaxRaceSu()
					If chkRace(pIndex, raceNo).CheckState = CheckState.Checked Then
						strAutoSetJyoInput = strAutoSetJyoInput & "1"
					Else
						strAutoSetJyoInput = strAutoSetJyoInput & "0"
					End If
				Next

				' The "1" marks the venue as selected. The race string is written next, under the
				' same subkey.
				AppProgramAdmin.RegistryCom.SaveCurrentUserRegistry(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "Kaijyo" & pIndex.ToString.PadLeft(2, "0"c), "1")
				AppProgramAdmin.RegistryCom.SaveCurrentUserRegistry(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "Kaijyo" & pIndex.ToString.PadLeft(2, "0"c) & "Race", strAutoSetJyoInput)
			End If

		Catch ex As Exception

			AppProgramAdmin.Exception_Shori(ex)

		End Try
	End Sub


End Class
