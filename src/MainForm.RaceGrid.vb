' Builds an owner-drawn grid that lists each venue with two info links, a venue check box and one
' check box per race, and then fills it from SQLite for a chosen date. SetGamen_layout stores a
' RaceCell object in each active grid cell and keeps it in the form's venue and race arrays and in
' a tab-stop list. DrawRaceCell draws each cell by painting an off-screen Label, LinkLabel or
' CheckBox into a cached bitmap. Mouse and keyboard handlers map a grid position to its RaceCell
' through RaceCellAt and pass it to ActivateRaceCell, which toggles check boxes or opens a venue
' page. ReadKaisaiJyo writes into the arrays that SetGamen_layout allocates, so layout must run
' first.
Imports System.Data.SQLite
Imports C1.Win.C1FlexGrid
Imports BoatRaceCom

Partial Friend Class MainForm
    Inherits Form

	'共通領域

    Private Sub SetGamen_layout()
        Dim maxKaijyoSu As Integer = AppProgramAdmin.BoatRaceInfo.GetMaxKaijyoSu
        Dim maxRaceSu As Integer = AppProgramAdmin.BoatRaceInfo.GetMaxRaceSu

        ' Each array gets upper bound maxKaijyoSu, so venues and races use 1-based indexes and
        ' index 0 stays unused.
        ReDim lblInfo1(maxKaijyoSu)
        ReDim lblInfo2(maxKaijyoSu)
        ReDim chkKaijyo(maxKaijyoSu)
        ReDim lblRace(maxKaijyoSu, maxRaceSu)
        ReDim chkRace(maxKaijyoSu, maxRaceSu)

        ' レース一覧グリッド Begin

        Dim GRID_ROWS_HALF As Integer = 6 + 2 * maxRaceSu ' 概ねレースの行数に一致
        Dim GRID_COLS_PER_ITEM As Integer = 6
        ' Each horizontal band holds 12 venues, and each venue uses six columns.
        Dim GRID_ITEM_COUNT_H As Integer = 12
        ' -- 初期整列
        raceGrid = New RaceListGrid With {.Location = New Point(OFFSET_LEFT, OFFSET_TOP)}
        With raceGrid
            .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
            .ScrollBars = ScrollBars.None
            .AllowEditing = False
            .AllowResizing = AllowResizingEnum.None
            .AllowDragging = AllowDraggingEnum.None
            .AllowSorting = AllowSortingEnum.None
            .AllowMerging = AllowMergingEnum.Custom
            .SelectionMode = SelectionModeEnum.Cell
            .DrawMode = DrawModeEnum.OwnerDraw
            .AccessibleName = "開催場のレース一覧"
            .TabStop = True
        End With
        ' -- 開催場のレース一覧を初期化する
        With raceGrid
            .Redraw = False
            .Rows.Fixed = 0
            .Cols.Fixed = 0
            ' The grid has two bands of GRID_ROWS_HALF + 1 rows, without the second band's
            ' trailing separator. With maxRaceSu = 12, GRID_ROWS_HALF is 30 and there are 61 rows:
            ' rows 0–30 form band one, with row 30 as its separator, and rows 31–60 form band two.
            .Rows.Count = 2 * GRID_ROWS_HALF + 1
            .Cols.Count = GRID_ITEM_COUNT_H * GRID_COLS_PER_ITEM
            Dim INTERVAL_MAP() As Integer = {
                WIDTH_INTERVAL,
                WIDTH_LBL_RACE,
                WIDTH_INTERVAL,
                WIDTH_CHK_RACE,
                WIDTH_INTERVAL,
                WIDTH_GROUP_INTERVAL
            }
            Dim totalWidth As Integer = 0
            For colIdx As Integer = 0 To .Cols.Count - 1
                ' The widths repeat every six columns: gap, race label, gap, check box, gap, group
                ' gap. For example, column 7 gives 7 Mod 6 = 1, which is the label column of venue
                ' 2.
                .Cols(colIdx).Width = INTERVAL_MAP(colIdx Mod GRID_COLS_PER_ITEM)
                totalWidth += .Cols(colIdx).Width
            Next
            Dim totalHeight As Integer = 0
            Dim gridFont = New Font(FONT_FAMILY_TOP_TITLE, FONT_SIZE_TOP_TITLE, FONT_STYLE_TOP_TITLE)
            .Font = gridFont
            ' These painters are never added to the form. DrawRaceCell uses them only as templates
            ' that it renders into bitmaps.
            raceCaptionPainter = New Label With {
                .Font = gridFont,
                .TextAlign = ContentAlignment.MiddleCenter
            }
            raceLinkPainter = New LinkLabel With {
                .Font = gridFont,
                .TextAlign = ContentAlignment.MiddleCenter
            }
            ' Under Mono a LinkLabel lays out its text only once it has a handle, and DrawToBitmap
            ' does not create one.
            raceLinkPainter.CreateControl()
            raceCheckPainter = New CheckBox With {
                .Font = gridFont,
                .TextAlign = ContentAlignment.MiddleCenter,
                .Padding = New Padding(3, 0, 0, 0)
            }
            ' All cells share the painters and the font, so they are released together with the
            ' grid.
            AddHandler raceGrid.Disposed,
                Sub()
                    With raceCaptionPainter
                        .Dispose()
                    End With
                    With raceLinkPainter
                        .Dispose()
                    End With
                    With raceCheckPainter
                        .Dispose()
                    End With
                    gridFont.Dispose()
                End Sub
            For rowIdx As Integer = 0 To .Rows.Count - 1
                ' R2 is the row's position inside its band. Row 0 is a gap, row 1 is the title,
                ' rows 2 and 4 are cells, odd rows from 3 are gaps, even rows from 6 are race
                ' rows, and row GRID_ROWS_HALF is the band separator.
                Dim R2 As Integer = rowIdx Mod (GRID_ROWS_HALF + 1)
                Dim h As Integer = HEIGHT_INTERVAL
                If R2 = GRID_ROWS_HALF Then
                    h = HEIGHT_GROUP_INTERVAL
                ElseIf R2 = 1 Then
                    h = HEIGHT_TITLE_CELL
                ElseIf R2 = 2 OrElse (R2 >= 4 AndAlso R2 Mod 2 = 0) Then
                    h = HEIGHT_CELL
                End If
                .Rows(rowIdx).Height = h
                totalHeight += h
            Next
            ' The control is sized to exactly the sum of its rows and columns, so with scroll bars
            ' off every cell is visible.
            .Size = New Size(totalWidth, totalHeight)
            For i As Integer = 1 To maxKaijyoSu
                ' With maxRaceSu = 12, venue 14 gets R = (13 \ 12) * 31 = 31 and C = (13 Mod 12) *
                ' 6 + 1 = 7, which is the second slot of the lower band.
                Dim R As Integer = ((i - 1) \ GRID_ITEM_COUNT_H) * (GRID_ROWS_HALF + 1)
                Dim C As Integer = ((i - 1) Mod GRID_ITEM_COUNT_H) * GRID_COLS_PER_ITEM + 1
                Dim kaijyoNo As String = i.ToString("00")
                ' Rows 1, 2 and 4 span the label, gap and check columns so that the title, the day
                ' info and the venue check box each read as one wide cell. Race rows stay
                ' unmerged, with the caption at C and the check box at C + 2.
                For Each mergeRow As Integer In New Integer() {1, 2, 4}
                    .MergedRanges.Add(.GetCellRange(R + mergeRow, C, R + mergeRow, C + 2))
                Next
                lblInfo1(i) = SetRaceCell(R + 1, C, RaceCellKind.Link, i, 0, kaijyoNo & "#:" & AppProgramAdmin.BoatRaceInfo.GetKaijyoName(kaijyoNo))
                ' Race -1 stops this second link from navigating, because ActivateRaceCell opens a
                ' page only for a link with Race 0.
                lblInfo2(i) = SetRaceCell(R + 2, C, RaceCellKind.Link, i, -1, "")
                chkKaijyo(i) = SetRaceCell(R + 4, C, RaceCellKind.CheckBox, i, 0, "")
                AddHandler chkKaijyo(i).CheckStateChanged, AddressOf chkKaijyo_CheckStateChanged
                For j As Integer = 1 To maxRaceSu
                    ' Each race takes every second row from offset 6.
                    Dim raceRow As Integer = R + 6 + (j - 1) * 2
                    lblRace(i, j) = SetRaceCell(raceRow, C, RaceCellKind.Caption, i, j, j.ToString)
                    chkRace(i, j) = SetRaceCell(raceRow, C + 2, RaceCellKind.CheckBox, i, j, "")
                    ' Race check boxes start disabled, so clicks, Space/Enter and tab moves all
                    ' pass over them until something enables them.
                    chkRace(i, j).Enabled = False
                    AddHandler chkRace(i, j).CheckStateChanged, AddressOf chkRace_CheckStateChanged
                Next
            Next
            AddHandler raceGrid.OwnerDrawCell, AddressOf DrawRaceCell
            AddHandler raceGrid.MouseMove, AddressOf RaceGridMouseMove
            AddHandler raceGrid.MouseDown, AddressOf RaceGridMouseDown
            AddHandler raceGrid.MouseUp, AddressOf RaceGridMouseUp
            AddHandler raceGrid.KeyDown, AddressOf RaceGridKeyDown
            ' MoveRaceTab is given to the grid as its tab-move callback, and EnterRaceGrid uses
            ' the same method when focus arrives.
            .MoveTabFocus = AddressOf MoveRaceTab
            AddHandler raceGrid.Enter, AddressOf EnterRaceGrid
            ' Redraw was turned off while rows, columns and merges were set, and is turned back on
            ' here so the grid paints once with the finished layout.
            .Redraw = True
        End With
        Controls.Add(raceGrid)
        ' レース一覧グリッド End
    End Sub

    ''' <summary>レースセルを設定する。</summary>
    Private Function SetRaceCell(ByVal row As Integer, ByVal col As Integer, ByVal kind As RaceCellKind, ByVal venue As Integer, ByVal race As Integer, ByVal caption As String) As RaceCell
        Dim rc As New RaceCell With {
            .Kind = kind,
            .Venue = venue,
            .Race = race,
            .Text = caption
        }
        ' The RaceCell object itself becomes the cell's data, and DrawRaceCell and RaceCellAt read
        ' it back with TryCast.
        raceGrid(row, col) = rc
        If kind <> RaceCellKind.Caption Then
            ' Tab order follows creation order: for each venue, the first link, the second link,
            ' the venue check box, then race check boxes 1 upward. Captions are never tab stops.
            raceTabStops.Add(New Point(col, row))
        End If
        Return rc
    End Function

    ''' <summary>
    ''' The dictionary owns its bitmaps, so each one is disposed before the entries are dropped.
    ''' </summary>
    Private Sub ClearRaceImages()
        For Each v As Bitmap In raceImages.Values
            v.Dispose()
        Next
        raceImages.Clear()
    End Sub

    Private Sub DrawRaceCell(ByVal sender As Object, ByVal e As OwnerDrawCellEventArgs)
        ' Row and column sizes are fixed, so measuring passes need no work.
        If e.Measuring Then Return
        e.Handled = True
        Dim rc As RaceCell = TryCast(raceGrid(e.Row, e.Col), RaceCell)
        If rc Is Nothing Then
            ' A cell with no RaceCell is a gap. The group-gap column (Mod 6 = 5) and the band
            ' separator row (6 + 2 * maxRaceSu, which equals GRID_ROWS_HALF) show the form
            ' background, and other gaps are silver. These literals must stay in step with the
            ' layout constants.
            If e.Col Mod 6 = 5 OrElse e.Row = 6 + 2 * AppProgramAdmin.BoatRaceInfo.GetMaxRaceSu() Then
                If raceGridBackdrop Is Nothing AndAlso Me.BackgroundImage IsNot Nothing Then
                    raceGridBackdrop = New TextureBrush(Me.BackgroundImage, Drawing2D.WrapMode.Tile)
                    ' The brush is built once and shifted by the grid's offset so that its tiles
                    ' line up with the form background around the grid. Without a background
                    ' image, the system control color is used instead.
                    raceGridBackdrop.TranslateTransform(-OFFSET_LEFT, -OFFSET_TOP)
                End If
                e.Graphics.FillRectangle(If(raceGridBackdrop, SystemBrushes.Control), e.Bounds)
            Else
                e.Graphics.FillRectangle(Brushes.Silver, e.Bounds)
            End If
        Else
            ' A bitmap cannot have a zero width or height, so empty bounds are skipped.
            If e.Bounds.Width <= 0 OrElse e.Bounds.Height <= 0 Then Return
            ' The key holds everything that changes how a cell looks. For example, a Link cell
            ' 90×24 drawn in red and one drawn in black get different keys, so a changed RaceCell
            ' never reuses a stale image.
            Dim cacheKey As String = String.Join("|", {
                CInt(rc.Kind).ToString(),
                e.Bounds.Width.ToString(),
                e.Bounds.Height.ToString(),
                 rc.ForeColor.ToArgb.ToString,
                 rc.BackColor.ToArgb.ToString,
                rc.Enabled.ToString(),
                CInt(rc.CheckState).ToString(),
                 rc.Text})
            Dim cache As Bitmap = Nothing
            If Not raceImages.TryGetValue(cacheKey, cache) Then
                ' At 512 entries the whole cache is emptied rather than pruned, and images are
                ' rebuilt as they are needed.
                If raceImages.Count >= 512 Then
                    ClearRaceImages()
                End If
                Dim p As Control
                Select Case rc.Kind
                    Case RaceCellKind.Link
                        ' A LinkLabel draws its link text in LinkColor, so the cell's fore color
                        ' has to be copied there as well.
                        raceLinkPainter.LinkColor = rc.ForeColor
                        p = raceLinkPainter
                    Case RaceCellKind.CheckBox
                        raceCheckPainter.CheckState = rc.CheckState
                        p = raceCheckPainter
                    Case Else
                        p = raceCaptionPainter
                End Select
                ' The painters are shared, so every property that affects appearance is set again
                ' before each render.
                p.Size = e.Bounds.Size
                p.Text = rc.Text
                p.ForeColor = rc.ForeColor
                p.BackColor = rc.BackColor
                p.Enabled = rc.Enabled
                cache = New Bitmap(e.Bounds.Width, e.Bounds.Height)
                p.DrawToBitmap(cache, New Rectangle(Point.Empty, cache.Size))
                raceImages.Add(cacheKey, cache)
            End If
            e.Graphics.DrawImageUnscaled(cache, e.Bounds.Location)
        End If
    End Sub

    Private Function RaceCellAt(ByVal row As Integer, ByVal col As Integer) As RaceCell
        ' HitTest returns -1 outside the cells, so positions out of range give Nothing.
        If row < 0 OrElse row >= raceGrid.Rows.Count OrElse col < 0 OrElse col >= raceGrid.Cols.Count Then Return Nothing
        ' Only the top-left cell of a merged range holds the RaceCell. A hit on column C + 2 of
        ' row R + 1 therefore returns lblInfo1.
        Dim m As CellRange = raceGrid.GetMergedRange(row, col)
        If m.IsValid Then
            Return TryCast(raceGrid(m.r1, m.c1), RaceCell)
        Else
            Return TryCast(raceGrid(row, col), RaceCell)
        End If
    End Function

    Private Sub RaceGridMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim hti As HitTestInfo = raceGrid.HitTest(e.X, e.Y)
        Dim rc As RaceCell = RaceCellAt(hti.Row, hti.Column)
        ' The hand cursor marks only enabled links, which are the cells that can navigate.
        raceGrid.Cursor = If(rc IsNot Nothing AndAlso rc.Enabled AndAlso rc.Kind = RaceCellKind.Link, Cursors.Hand, Cursors.Default)
    End Sub

    Private Sub RaceGridMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        Dim hti As HitTestInfo = raceGrid.HitTest(e.X, e.Y)
        pressedRaceCell = RaceCellAt(hti.Row, hti.Column)
    End Sub

    Private Sub RaceGridMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        Dim hti As HitTestInfo = raceGrid.HitTest(e.X, e.Y)
        Dim rc As RaceCell = RaceCellAt(hti.Row, hti.Column)
        ' A click counts only when the button is pressed and released on the same cell, so
        ' dragging off a cell cancels it. If both are Nothing, ActivateRaceCell simply returns.
        If Object.ReferenceEquals(rc, pressedRaceCell) Then
            ActivateRaceCell(rc)
        End If
        pressedRaceCell = Nothing
    End Sub

    Private Sub EnterRaceGrid(ByVal sender As Object, ByVal e As EventArgs)
        ' グリッドの Tab 操作が必要な状況を簡素にする：
        ' グリッドが無効化された状態ならこのハンドラは呼ばれない。
        ' 有効だが全部無効なグリッドに移動しようとしたら、もしくは、選択でき得るより左上のセル
        ' は見出し画像なので、選択できる項目を見つけ出す。
        Dim rc As RaceCell = RaceCellAt(raceGrid.Row, raceGrid.Col)
        If rc IsNot Nothing AndAlso rc.Enabled AndAlso rc.Kind <> RaceCellKind.Caption Then Return
        ' Holding Shift while tabbing in searches backward.
        MoveRaceTab((ModifierKeys And Keys.Shift) = 0)
    End Sub

    Private Function MoveRaceTab(ByVal forward As Boolean) As Boolean
        ' The index is -1 when the current cell is not a tab stop, such as a caption or a gap.
        Dim currentIndex As Integer = raceTabStops.FindIndex(Function(ts As Point) ts.X = raceGrid.Col AndAlso ts.Y = raceGrid.Row)
        ' When searching backward from an unknown position, the search starts past the end so that
        ' the first candidate is the last tab stop. Searching forward from -1 starts at index 0.
        If currentIndex < 0 AndAlso Not forward Then currentIndex = raceTabStops.Count
        Dim d As Integer = If(forward, 1, -1)
        ' Disabled cells are skipped, so the search walks on toward the end of the list in the
        ' chosen direction.
        For i As Integer = currentIndex + d To If(forward, raceTabStops.Count - 1, 0) Step d
            Dim ts As Point = raceTabStops(i)
            Dim rc As RaceCell = RaceCellAt(ts.Y, ts.X)
            If rc IsNot Nothing AndAlso rc.Enabled Then
                raceGrid.Select(ts.Y, ts.X)
                Return True
            End If
        Next
        ' When no enabled stop remains in that direction, focus moves to the next or previous
        ' control on the form, and that result is returned.
        Return Me.SelectNextControl(raceGrid, forward, True, True, False)
    End Function

    Private Sub RaceGridKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.Space AndAlso e.KeyCode <> Keys.Enter Then Return
        ActivateRaceCell(RaceCellAt(raceGrid.Row, raceGrid.Col))
        ' SuppressKeyPress keeps the grid from also handling the Space or Enter key press.
        e.SuppressKeyPress = True
    End Sub

    Private Sub ActivateRaceCell(ByVal cell As RaceCell)
        If cell Is Nothing OrElse Not cell.Enabled Then
            Return
        End If

        If cell.Kind = RaceCellKind.CheckBox Then
            ' Any state other than Checked, including Indeterminate, becomes Checked.
            cell.CheckState = If(cell.CheckState = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
            ' The whole grid is invalidated. The changed check state produces a new cache key, so
            ' the cell is drawn again.
            raceGrid.Invalidate()
        ElseIf cell.Kind = RaceCellKind.Link AndAlso cell.Race = 0 Then
            Try
                ' The page address comes from the current user's registry under REG_HP_URL, with
                ' the two-digit venue number as the value name (venue 3 uses "03") and "" as the
                ' default.
                Dim Url As String = AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_HP_URL, cell.Venue.ToString("00"), "")
                AppProgramAdmin.WebCom.WebNavigate1(Url)
            Catch ex As Exception
                ' Failures to read the address or open the page are reported here instead of
                ' reaching the grid's event handler.
                Call AppProgramAdmin.Exception_Shori(ex)
            End Try
        End If
    End Sub

    Private Sub ReadKaisaiJyo(ByVal pKaisaibi As String)
        Try

            '開催場の選択項目を初期化する
            Call InitClearChk()

            Dim wKaijyoNo As String = ""
            Dim wKaijyoCd As Integer
            Dim wRaceNo As Integer
            Dim wRaceNa As String = ""
            Dim wRaceSu_InKaisaijyo As Integer
            Dim sSQL As String = ""

            sSQL = "SELECT * from KaisaiInfo WHERE kaisaibi=@kaisaibi ORDER BY kaijyoNo ASC"
            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                Using sqlDA As New SQLiteDataAdapter(sSQL, cn)
                    ' A Nothing date is bound as an empty string.
                    sqlDA.SelectCommand.Parameters.AddWithValue("@kaisaibi", If(pKaisaibi, ""))
                    Using dt As New DataTable
                        ' SQLの実行 - データテーブルへの取込み
                        sqlDA.Fill(dt)
                        For R1 As Integer = 0 To dt.Rows.Count - 1
                            wKaijyoNo = dt.Rows(R1).Item("kaijyoNo")
                            ' The venue number text converts implicitly to an integer, so "07"
                            ' becomes index 7. The value must fall in 1..maxKaijyoSu.
                            wKaijyoCd = wKaijyoNo
                            Me.lblInfo1(wKaijyoCd).Enabled = True
                            Me.lblInfo1(wKaijyoCd).ForeColor = FRCOLOR_ACTIVE
                            Me.lblInfo1(wKaijyoCd).BackColor = BGCOLOR_ACTIVE

                            Me.lblInfo2(wKaijyoCd).Enabled = True
                            Me.lblInfo2(wKaijyoCd).ForeColor = FRCOLOR_ACTIVE
                            Me.lblInfo2(wKaijyoCd).BackColor = BGCOLOR_ACTIVE

                            Me.chkKaijyo(wKaijyoCd).Text = "挑戦"
                            Me.chkKaijyo(wKaijyoCd).Enabled = True
                            Me.chkKaijyo(wKaijyoCd).ForeColor = FRCOLOR_ACTIVE_UNCHECK
                            Me.chkKaijyo(wKaijyoCd).BackColor = BGCOLOR_ACTIVE_UNCHECK

                            ' The grade code becomes a prefix for the day label: "1" gives SG, "2"
                            ' to "4" give G1 to G3, and any other value gives no prefix.
                            Select Case dt.Rows(R1).Item("grade")
                                Case "1"
                                    wRaceNa = "SG:"
                                Case "2"
                                    wRaceNa = "G1:"
                                Case "3"
                                    wRaceNa = "G2:"
                                Case "4"
                                    wRaceNa = "G3:"
                                Case Else
                                    wRaceNa = ""
                            End Select

                            ' A final-day flag takes priority over the day count. For example,
                            ' grade "2" with nichime "3" and flag "0" gives "[G1:3日目]", a blank
                            ' nichime gives "[G1:－]", and nichime "1" gives the first-day text.
                            If Not (IsDBNull(dt.Rows(R1).Item("nichime"))) AndAlso Trim(dt.Rows(R1).Item("nichime")) <> "" Then
                                If dt.Rows(R1).Item("saishubiFlg") = "1" Then
                                    Me.lblInfo2(wKaijyoCd).Text = "[" & wRaceNa & "最終日]"
                                Else
                                    If Trim(dt.Rows(R1).Item("nichime")) = "1" Then
                                        Me.lblInfo2(wKaijyoCd).Text = "[" & wRaceNa & "初　日]"
                                    Else
                                        Me.lblInfo2(wKaijyoCd).Text = "[" & wRaceNa & Trim(dt.Rows(R1).Item("nichime")) & "日目]"
                                    End If
                                End If
                            Else
                                Me.lblInfo2(wKaijyoCd).Text = "[" & wRaceNa & "－]"
                            End If

                            ' The race query runs on the same open connection while the outer
                            ' venue table is already filled.
                            sSQL = "SELECT * from RaceInfo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo ORDER BY raceNo ASC"
                            wRaceSu_InKaisaijyo = 0
                            Using sqlDA2 As New SQLiteDataAdapter(sSQL, cn)
                                sqlDA2.SelectCommand.Parameters.AddWithValue("@kaisaibi", If(pKaisaibi, ""))
                                sqlDA2.SelectCommand.Parameters.AddWithValue("@kaijyoNo", wKaijyoNo)
                                Using dt2 As New DataTable
                                    ' SQLの実行 - データテーブルへの取込み
                                    sqlDA2.Fill(dt2)
                                    For R2 As Integer = 0 To dt2.Rows.Count - 1
                                        wRaceSu_InKaisaijyo = wRaceSu_InKaisaijyo + 1
                                        ' The race number indexes chkRace and lblRace directly, so
                                        ' it must fall in 1..maxRaceSu.
                                        wRaceNo = dt2.Rows(R2).Item("raceNo")
                                        With chkRace(wKaijyoCd, wRaceNo)
                                            ' The first four characters of the deadline are shown
                                            ' as hours and minutes, so "1452" becomes "14:52".
                                            .Text = Mid(dt2.Rows(R2).Item("denwaShimekiri"), 1, 2) & ":" & Mid(dt2.Rows(R2).Item("denwaShimekiri"), 3, 2)
                                            .ForeColor = FRCOLOR_ACTIVE_UNCHECK
                                            .BackColor = BGCOLOR_ACTIVE_UNCHECK
                                        End With
                                        With lblRace(wKaijyoCd, wRaceNo)
                                            .ForeColor = FRCOLOR_ACTIVE
                                            .BackColor = BGCOLOR_ACTIVE
                                        End With
                                    Next
                                End Using
                            End Using

                            ' A venue that is listed for the date but has no race rows is shown in
                            ' red.
                            If wRaceSu_InKaisaijyo = 0 Then
                                Me.lblInfo1(wKaijyoCd).BackColor = Color.Red
                                Me.lblInfo2(wKaijyoCd).BackColor = Color.Red
                            End If
                        Next
                    End Using
                End Using
            End Using

            ' Any venue whose second label is still empty after the pass, such as one with no row
            ' for this date, gets the closed text.
            For i As Integer = 1 To AppProgramAdmin.BoatRaceInfo.GetMaxKaijyoSu()
                If Me.lblInfo2(i).Text = "" Then
                    Me.lblInfo2(i).Text = AppProgramAdmin.KAIJYO_CLOSE_MOJI
                End If
            Next

        Catch ex As Exception
            Call AppProgramAdmin.Exception_Shori(ex)
        End Try
        ' This sits outside the Try so that the grid repaints even when loading stops partway.
        If raceGrid IsNot Nothing Then raceGrid.Invalidate()
    End Sub

    Private Sub ShowFrmMsgCom()
        Try
            ' 通常メッセージ画面を出力
            Dim frmMsg As New InformationForm
            ' The dialog is modal and is disposed once it closes. DoEvents then lets pending
            ' messages, such as repaints, run before the caller continues.
            frmMsg.ShowDialog()
            frmMsg.Dispose()
            frmMsg = Nothing
            Application.DoEvents()
        Catch ex As Exception
            Call AppProgramAdmin.Exception_Shori(ex)
        End Try
    End Sub

    Private Sub ShowFrmMsgPay()
        Try
            ' メッセージ画面を出力
            Dim frmMsg As New MsgTokusen1Form
            ' This works the same way as ShowFrmMsgCom, with a different modal form.
            frmMsg.ShowDialog()
            frmMsg.Dispose()
            frmMsg = Nothing
            Application.DoEvents()
        Catch ex As Exception
            Call AppProgramAdmin.Exception_Shori(ex)
        End Try
    End Sub

    Private Sub ShowFrmMsgSecret()
        Try
            ' メッセージ画面を出力
            Dim frmMsg As New MsgTokusen2Form
            ' This works the same way as ShowFrmMsgCom, with a different modal form.
            frmMsg.ShowDialog()
            frmMsg.Dispose()
            frmMsg = Nothing
            Application.DoEvents()
        Catch ex As Exception
            Call AppProgramAdmin.Exception_Shori(ex)
        End Try
    End Sub

    Private Sub SetAllRaceCheckOFF()
        Try
            For i As Integer = 1 To AppProgramAdmin.BoatRaceInfo.GetMaxKaijyoSu()
                ' Only the venue check boxes are set here, one per venue from 1 to the venue
                ' count.
                chkKaijyo(i).CheckState = CheckState.Unchecked
            Next
        Catch ex As Exception
            Call AppProgramAdmin.Exception_Shori(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The string arguments convert implicitly to array indexes, so they must be numeric and in
    ''' range.
    ''' </summary>
    Private Sub SetRaceCheckON(ByVal pKaijyoNo As String, ByVal pRaceNo As String)
        Try
            ' Checking the first race of an unchecked venue also checks the venue and clears all
            ' of its races. For example, venue "05" with race "3" ends with the venue checked and
            ' only race 3 checked. If the venue was already checked, only the race is added.
            If chkKaijyo(pKaijyoNo).CheckState = CheckState.Unchecked Then
                chkKaijyo(pKaijyoNo).CheckState = CheckState.Checked
                For i As Integer = 1 To AppProgramAdmin.BoatRaceInfo.GetMaxRaceSu()
                    chkRace(pKaijyoNo, i).CheckState = CheckState.Unchecked
                Next
            End If
            chkRace(pKaijyoNo, pRaceNo).CheckState = CheckState.Checked
        Catch ex As Exception
            Call AppProgramAdmin.Exception_Shori(ex)
        End Try
    End Sub

End Class
