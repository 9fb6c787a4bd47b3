Imports System.Data.SQLite
Imports System.Reflection
Imports BlueDolphin2

''' <summary>The recommended races, the date, the mode and the settings dialogs MainForm opens, through MainForm's own handlers.</summary>
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' Day the main window is built for; races added under it are the ones the grid and the
    ''' recommendation rules see, while races under another day only appear after the date dialog
    ''' switches to that day.
    ''' </summary>
    Private Const DAY As String = "20261215"
    ''' <summary>
    ''' Set by OpenMain and read by Click and Cell; stays Nothing in a test that never opens the
    ''' window, which Dispose checks.
    ''' </summary>
    Private main As MainForm

    Public Sub New()
        ' Every test starts from reset user data and a reset Ui, then has the tables created so
        ' the inserts below have somewhere to go.
        TestEnv.ResetUserData()
        Ui.Reset()
        DBManager.CheckCreateTable()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form was built inside Ui.Run, so it is disposed through Ui.Run as well.
        If main IsNot Nothing Then Ui.Run(Sub() main.Dispose())
    End Sub

    Private Shared Sub Exec(ByVal sql As String, ParamArray values() As Object)
        Using cn As SQLiteConnection = DBManager.GetConnectDB(), cmd As New SQLiteCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A fan-book record with the ability index at byte 167 and the training term at 192.</summary>
    Private Shared Sub AddRacer(ByVal toroku As String, ByVal ability As String, ByVal term As String)
        ' The record is 167 zeros, the ability, 23 zeros, then the term, so the term starts at 192
        ' only when the ability is two characters: 167 + 2 + 23 = 192. The second column is the
        ' fan-book period the window reads.
        Exec("INSERT INTO FanTecho VALUES (@p0, @p1, @p2)", toroku, "20262", New String("0"c, 167) & ability & New String("0"c, 23) & term)
    End Sub

    ''' <summary>A race of the day at venue jyo; boat n has win rate 9 - n, kyubetsu kyu(n - 1).</summary>
    Private Shared Sub AddRace(ByVal day As String, ByVal jyo As String, ByVal race As Integer, ByVal shimekiri As String, ByVal shinnyu As String, ByVal toroku() As String, Optional ByVal kyu As String = "BBBBBB")
        ' OR IGNORE lets several races at one venue and day share a single meeting row. The grade
        ' column is left empty, which is why the graded-meeting rule finds nothing.
        Exec("INSERT OR IGNORE INTO KaisaiInfo VALUES (@p0, @p1, '', '1', '0', 'テスト杯')", day, jyo)
        ' Columns follow RaceInfo: day, venue, race number, race name, deadline as HHmm, and the
        ' entry method, where "1" marks the fixed-entry races rule 1 looks for.
        Exec("INSERT INTO RaceInfo VALUES (@p0, @p1, @p2, '一般', @p3, @p4)", day, jyo, race, shimekiri, shinnyu)
        For n As Integer = 1 To 6
            ' Boat n gets class kyu(n - 1) & "1", so the default "BBBBBB" makes every boat B1 and
            ' "AAABBB" makes boats 1-3 A1; @p6 = 9 - n fills both win-rate columns, from 8 for
            ' boat 1 down to 3 for boat 6.
            Exec("INSERT INTO ShussoHyo (kaisaibi, kaijyoNo, raceNo, teiban, torokuBango, senshuMei, kyubetsu, nenrei, taijyu, shusshin, zenkokuShoritsu, zenkoku2ritsu, tochiShoritsu, tochi2ritsu, motorbango, motor2ritsu, boatbango, boat2ritsu) " &
                 "VALUES (@p0, @p1, @p2, @p3, @p4, '選手', @p5, '30', '52', '東京', @p6, 40, @p6, 40, '11', 30, '22', 30)",
                 day, jyo, race, n, toroku(n - 1), kyu(n - 1) & "1", 9 - n)
        Next
    End Sub

    Private Sub OpenMain()
        main = Ui.Run(Function()
                          ' Built for DAY on the Ui thread, shown, then loaded by PrepareStartup;
                          ' the form is kept in main for Click and Cell.
                          Dim f As New MainForm(DAY)
                          f.Show()
                          f.PrepareStartup()
                          Return f
                      End Function)
    End Sub

    Private Sub Click(ByVal handler As String)
        ' The private handler is found by name and called with a Nothing sender and empty
        ' EventArgs; a misspelt name leaves GetMethod returning Nothing and the Invoke call
        ' throws.
        Ui.Run(Sub() GetType(MainForm).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {Nothing, EventArgs.Empty}))
    End Sub

    ''' <summary>The next T the code opens gets act, run from the message loop so it may open message boxes.</summary>
    Private Shared Sub Answer(Of T As Form)(ByVal act As Action(Of T))
        ' Returning False for other form types leaves them to another handler, so answers for
        ' several dialogs can be set up before one click. BeginInvoke posts act to the dialog's
        ' message loop instead of running it inside this predicate.
        Ui.OnDialog(Function(f)
                        If Not TypeOf f Is T Then Return False
                        f.BeginInvoke(Sub() act(DirectCast(f, T)))
                        Return True
                    End Function)
    End Sub

    Private Function Cell(ByVal field As String, ParamArray index() As Integer) As Object
        ' Index holds one number per dimension, so chkRace takes venue and race while chkKaijyo
        ' takes the venue alone.
        Return Ui.Run(Function() DirectCast(GetType(MainForm).GetField(field, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(main), Array).GetValue(index))
    End Function

    Private Function CheckedRaces(ByVal venue As Integer) As String
        ' Races 1-12 of one venue whose box is Checked, joined by commas, for example "1,4"; an
        ' empty string when none is.
        Return String.Join(",", Enumerable.Range(1, 12).Where(Function(r) CInt(Cell("chkRace", venue, r).CheckState) = CheckState.Checked))
    End Function

    Private Sub Osusume(ByVal rule As Integer)
        ' Cleared first so message boxes from an earlier round do not reach this round's
        ' assertions; the radio button is found by name in the group box, so rule must match an
        ' existing rdoOsusume number.
        Ui.Reset()
        Answer(Of OsusumeRaceForm)(Sub(f)
                                       DirectCast(f.grpOsusume.Controls("rdoOsusume" & rule), RadioButton).Checked = True
                                       f.cmdOK.PerformClick()
                                   End Sub)
        Click("cmdOsusumeCheckON_Click")
    End Sub

    <Fact>
    Public Sub Rule1PicksFixedEntryRacesWithAVeteranAndSaysWhenNoneQualifies()
        ' Racer 4001 has term 120 and 4002 term 100; both abilities are "50".
        AddRacer("4001", "50", "120")
        AddRacer("4002", "50", "100")
        Dim young() As String = {"4001", "4001", "4001", "4001", "4001", "4001"}
        Dim mixed() As String = {"4002", "4001", "4001", "4001", "4001", "4001"}
        ' Race 1 is fixed-entry with racer 4002 in boat 1, race 2 fixed-entry with only 4001, race
        ' 3 has 4002 but entry method "0"; only race 1 is expected to be picked.
        AddRace(DAY, "01", 1, "1030", "1", mixed)
        AddRace(DAY, "01", 2, "1100", "1", young)
        AddRace(DAY, "01", 3, "1130", "0", mixed)
        OpenMain()

        Osusume(1)
        Assert.Equal("1", CheckedRaces(1))
        Assert.Empty(Ui.Messages)
        ' The chosen rule number is stored under OsusumeRace.
        Assert.Equal("1", AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "OsusumeRace", ""))

        ' Rule 2 takes only graded meetings; this one has none.
        Osusume(2)
        ' Race 1, checked by the earlier round, is cleared too, and a single message box is raised
        ' instead.
        Assert.Equal("", CheckedRaces(1))
        Assert.Equal({"お勧めの該当レースはありません"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub Rule4PicksOpenRacesAfterNineSpacedByDeadline()
        Dim boats() As String = {"5001", "5002", "5003", "5004", "5005", "5006"}
        ' Abilities run 70, 60, 50, 40, 30, 20 for boats 1 to 6, all with term 100.
        For n As Integer = 1 To 6
            AddRacer(boats(n - 1), (80 - 10 * n).ToString(), "100")
        Next
        ' Deadlines: race 1 10:30, race 2 10:45, race 3 11:30 with three A1 boats, race 4 12:00,
        ' race 5 08:50.
        AddRace(DAY, "01", 1, "1030", "0", boats)
        AddRace(DAY, "01", 2, "1045", "0", boats)
        AddRace(DAY, "01", 3, "1130", "0", boats, "AAABBB")
        AddRace(DAY, "01", 4, "1200", "0", boats)
        AddRace(DAY, "01", 5, "0850", "0", boats)
        ' The day's first race has no meeting row, and its boat 1 a newly registered racer's blank record.
        Exec("INSERT INTO FanTecho VALUES ('5007', '20262', @p0)", Space(200))
        AddRace(DAY, "02", 1, "0840", "0", {"5007", "5002", "5003", "5004", "5005", "5006"})
        ' Removing venue 02's meeting row leaves its race without any KaisaiInfo row.
        Exec("DELETE FROM KaisaiInfo WHERE kaijyoNo='02'")
        OpenMain()

        Osusume(4)
        ' 2: 15 minutes after 1; 3: three A1 racers; 5: before 09:00.
        Assert.Equal("1,4", CheckedRaces(1))
        ' Neither the blank record nor the missing meeting row raises a message box.
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub DateButtonAndModeCombo()
        ' Venue 01 has a race on DAY and venue 02 only on the next day, so each venue box is
        ' enabled only while its day is shown.
        AddRace(DAY, "01", 1, "1030", "0", {"1", "2", "3", "4", "5", "6"})
        AddRace("20261216", "02", 1, "1030", "0", {"1", "2", "3", "4", "5", "6"})
        OpenMain()
        Assert.True(Cell("chkKaijyo", 1).Enabled)

        Answer(Of SelectKaisaibiForm)(Sub(f)
                                          f.dtpKaisaibi.Value = New Date(2026, 12, 16)
                                          f.cmdOK.PerformClick()
                                      End Sub)
        ' The handler opens SelectKaisaibiForm, which the answer above fills with the next day and
        ' confirms.
        Click("ToolStripButtonDate_Click")
        ' Polled rather than read once, since the window's reload may finish after Click returns.
        Assert.True(Ui.WaitFor(Function() Cell("chkKaijyo", 2).Enabled))
        Assert.False(Cell("chkKaijyo", 1).Enabled)
        ' The date button shows the chosen day in year, month and day form.
        Assert.Equal("2026年12月16日", Ui.Run(Function() main.ToolStripButtonDate.Text))

        ' Index 1 of the mode combo switches to a period: the recommendation button hides and the
        ' date button opens SelectKaisaibiKikanForm instead of the single-day dialog.
        Ui.Run(Sub() main.ToolStripComboBoxAutoMode.SelectedIndex = 1)
        Assert.False(Ui.Run(Function() main.cmdOsusumeCheckON.Visible))

        ' A start after the end is refused and the dialog stays open; the corrected period is saved.
        Dim refusedStaysOpen As Boolean = False
        Answer(Of SelectKaisaibiKikanForm)(Sub(f)
                                               f.dtpKaisaibiF.Value = New Date(2026, 12, 20)
                                               f.dtpKaisaibiT.Value = New Date(2026, 12, 10)
                                               f.cmdOK.PerformClick()
                                               ' Read right after the refused OK, before the start
                                               ' is corrected and OK is clicked again.
                                               refusedStaysOpen = f.Visible
                                               f.dtpKaisaibiF.Value = New Date(2026, 12, 1)
                                               f.cmdOK.PerformClick()
                                           End Sub)
        Click("ToolStripButtonDate_Click")
        Assert.True(Ui.WaitFor(Function() main.ToolStripButtonDate.Text = "2026年12月01日 ～ 2026年12月10日"))
        Assert.Equal({"開始日には終了日以前の日付を指定してください"}, Ui.Messages)
        Assert.True(refusedStaysOpen)
        ' Both ends of the period are stored as yyyyMMdd under KaisaibiF and KaisaibiT.
        Assert.Equal("20261201", AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "KaisaibiF", ""))
        Assert.Equal("20261210", AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "KaisaibiT", ""))

        ' Back at index 0, the button returns to the single day chosen before and the
        ' recommendation button shows again.
        Ui.Run(Sub() main.ToolStripComboBoxAutoMode.SelectedIndex = 0)
        Assert.True(Ui.WaitFor(Function() main.ToolStripButtonDate.Text = "2026年12月16日" AndAlso main.cmdOsusumeCheckON.Visible))
    End Sub

    <Fact>
    Public Sub AutoSetChangeStoresThePlanAndUpdatesTheLabel()
        OpenMain()
        ' The first OK with 250 is refused since the amount is not a multiple of 100; the dialog
        ' stays open, so the second OK with 300 saves.
        Answer(Of AutoSetConfirmForm)(Sub(f)
                                          f.rdoPlanJibun.Checked = True
                                          f.rdoKenshu2.Checked = True
                                          f.txtKingaku.Text = "250"
                                          f.cmdOK.PerformClick()
                                          f.txtKingaku.Text = "300"
                                          f.cmdOK.PerformClick()
                                      End Sub)
        Click("cmdAutoSet_Click")
        Assert.Equal({"金額は100円単位で入力してください"}, Ui.Messages)
        Assert.Equal("自動運転設定：自分で設定", Ui.Run(Function() main.lblAutoSetMsg.Text))
        ' rdoKenshu2 is stored as "2" and the accepted amount as "300", both under the custom-plan
        ' key.
        Assert.Equal("2", AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_AUTOSET_CUSTOM_SUBKEY, "Kenshu", ""))
        Assert.Equal("300", AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_AUTOSET_CUSTOM_SUBKEY, "Kingaku", ""))

        ' Cleared so the first round's message and answer do not carry over.
        Ui.Reset()
        Answer(Of AutoSetConfirmForm)(Sub(f)
                                          ' Only the plan changes; the label then names the
                                          ' recommended plan.
                                          f.rdoPlanOsusume.Checked = True
                                          f.cmdOK.PerformClick()
                                      End Sub)
        Click("cmdAutoSet_Click")
        Assert.Equal("自動運転設定：おすすめ設定", Ui.Run(Function() main.lblAutoSetMsg.Text))
    End Sub

    <Fact>
    Public Sub MailLoginAndDepositSettingsAreStoredShownAgainAndKeptOnCancel()
        OpenMain()
        ' All three answers are set up before any click; each takes only its own form type, so the
        ' order of the clicks below decides which runs when.
        Answer(Of MailSetForm)(Sub(f)
                                   f.chkMailFlg.Checked = True
                                   f.txtMailAddress.Text = "taro@example.jp"
                                   f.cmdOK.PerformClick()
                               End Sub)
        Answer(Of LoginSetForm)(Sub(f)
                                    f.txtKanyushaNo.Text = "12345678"
                                    f.txtAnshoNo.Text = "1234"
                                    f.txtNinshoPassword.Text = "ninsho1"
                                    f.txtTohyoPassword.Text = "tohyo1"
                                    f.cmdOK.PerformClick()
                                End Sub)
        ' 1500 is refused as not a multiple of 1,000, leaving the dialog open for the 3000 that is
        ' stored.
        Answer(Of NyukinAutoSetForm)(Sub(f)
                                         f.chkAutoNyukin.Checked = True
                                         f.txtKingaku.Text = "1500"
                                         f.cmdOK.PerformClick()
                                         f.txtKingaku.Text = "3000"
                                         f.cmdOK.PerformClick()
                                     End Sub)
        Click("cmdMailSet_Click")
        Click("ToolStripButtonLoginSet_Click")
        Click("ToolStripButtonNyukinYoyaku_Click")
        Assert.Equal({"入金額は1,000円単位で入力してください"}, Ui.Messages)

        Dim reg As BoatRaceCom.RegistryCom = AppProgramAdmin.RegistryCom
        Assert.Equal("1", reg.GetCurrentUserRegistry(AppProgramAdmin.REG_MAIL_SUBKEY, "MailFlg", ""))
        Assert.Equal("12345678", reg.GetCurrentUserRegistry(AppProgramAdmin.REG_LOGIN_SUBKEY, "KanyushaNo", ""))
        ' Each secret is stored in a form that does not contain the typed text, while
        ' GetLoginValue gives the typed text back.
        For Each secret As String In {"AnshoNo", "NinshoPassword", "TohyoPassword"}
            Assert.DoesNotContain(LoginSetForm.GetLoginValue(secret), reg.GetCurrentUserRegistry(AppProgramAdmin.REG_LOGIN_SUBKEY, secret, ""))
        Next
        Assert.Equal("tohyo1", LoginSetForm.GetLoginValue("TohyoPassword"))
        Assert.Equal("3000", reg.GetCurrentUserRegistry(AppProgramAdmin.REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinKingaku", ""))

        ' Reopened, each dialog shows the saved values; changed and cancelled, they stay.
        Ui.Reset()
        ' Each reopened dialog adds what it shows; a Boolean concatenated with text becomes
        ' "True", giving entries such as "True3000".
        Dim shown As New List(Of String)
        Answer(Of MailSetForm)(Sub(f)
                                   shown.Add(f.chkMailFlg.Checked & f.txtMailAddress.Text)
                                   f.txtMailAddress.Text = "x@example.jp"
                                   f.cmdCancel.PerformClick()
                               End Sub)
        Answer(Of LoginSetForm)(Sub(f)
                                    shown.Add(f.txtKanyushaNo.Text & f.txtAnshoNo.Text & f.txtNinshoPassword.Text & f.txtTohyoPassword.Text)
                                    f.txtAnshoNo.Text = "9999"
                                    f.cmdCancel.PerformClick()
                                End Sub)
        Answer(Of NyukinAutoSetForm)(Sub(f)
                                         shown.Add(f.chkAutoNyukin.Checked & f.txtKingaku.Text)
                                         f.chkAutoNyukin.Checked = False
                                         f.cmdCancel.PerformClick()
                                     End Sub)
        Click("cmdMailSet_Click")
        Click("ToolStripButtonLoginSet_Click")
        Click("ToolStripButtonNyukinYoyaku_Click")
        Assert.Equal({"Truetaro@example.jp", "123456781234ninsho1tohyo1", "True3000"}, shown)
        ' Cancel after the changes left the stored mail address, security number and deposit flag
        ' as they were.
        Assert.Equal("taro@example.jp", reg.GetCurrentUserRegistry(AppProgramAdmin.REG_MAIL_SUBKEY, "MailAddress", ""))
        Assert.Equal("1234", LoginSetForm.GetLoginValue("AnshoNo"))
        Assert.Equal("1", reg.GetCurrentUserRegistry(AppProgramAdmin.REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinFlg", ""))
    End Sub

End Class
