Imports System.IO
Imports System.Data.SQLite
Imports System.Reflection
Imports BlueDolphin2

''' <summary>The automatic run (AutoForm in modes 1, 2, 3) with the settings AutoStart saves, and 収支表.</summary>
Public Class AutoRunTests

    ''' <summary>
    ''' xUnit makes a new instance for each Fact, so this runs before every test. It resets user
    ''' data and the tables and sets the default custom plan: plan 0, Kenshu 1 and a 200 stake. Each
    ''' test then overrides only what it checks.
    ''' </summary>
    Public Sub New()
        TestEnv.ResetUserData()
        DBManager.CheckCreateTable()
        Ui.Reset()
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "0")
        Reg(AppProgramAdmin.REG_AUTOSET_CUSTOM_SUBKEY, "Kenshu", "1")
        Reg(AppProgramAdmin.REG_AUTOSET_CUSTOM_SUBKEY, "Kingaku", "200")
    End Sub

    Private Shared Sub Reg(ByVal subKey As String, ByVal name As String, ByVal value As String)
        AppProgramAdmin.RegistryCom.SaveCurrentUserRegistry(subKey, name, value)
    End Sub

    Private Shared Sub Venue(ByVal no As String, ByVal flg As String, ByVal races As String)
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "Kaijyo" & no, flg)
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "Kaijyo" & no & "Race", races)
    End Sub

    Private Shared Function Sql(ByVal text As String, ParamArray values() As Object) As Object
        Using cn As SQLiteConnection = DBManager.GetConnectDB(), cmd As New SQLiteCommand(text, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>A race with its deadline and the six boats' national win rates (boat 1 first).</summary>
    Private Shared Sub Race(ByVal day As String, ByVal no As String, ByVal raceNo As Integer, ByVal shimekiri As String, ParamArray rates() As Double)
        ' With the day's KaisaiInfo in place ConfirmData downloads no programme over these rows.
        Sql("INSERT OR IGNORE INTO KaisaiInfo (kaisaibi, kaijyoNo) VALUES (@p0, @p1)", day, no)
        ' rates must hold six values, boat 1 first, because rates(b - 1) is read for boats 1 to 6.
        Sql("INSERT INTO RaceInfo (kaisaibi, kaijyoNo, raceNo, denwaShimekiri) VALUES (@p0, @p1, @p2, @p3)", day, no, raceNo, shimekiri)
        For b As Integer = 1 To 6
            Sql("INSERT INTO ShussoHyo (kaisaibi, kaijyoNo, raceNo, teiban, zenkokuShoritsu) VALUES (@p0, @p1, @p2, @p3, @p4)", day, no, raceNo, b, rates(b - 1))
        Next
    End Sub

    Private Shared Sub Kekka(ByVal day As String, ByVal no As String, ByVal raceNo As Integer, ByVal kenshu As String, ByVal kumiban As String, ByVal yen As Integer)
        ' The insert names no columns, so the six values must match RaceKekka's column count and
        ' order.
        Sql("INSERT INTO RaceKekka VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", day, no, raceNo, kenshu, kumiban, yen)
    End Sub

    ''' <summary>Shows AutoForm as AutoStart does, waits for the run to end and returns its bet lines.</summary>
    Private Shared Function RunAuto(ByVal dayF As String, ByVal dayT As String) As List(Of String)
        Dim f As AutoForm = Ui.Run(Function() New AutoForm(dayF, dayT))
        Ui.Run(Sub() f.Show())
        ' The run counts as finished once cmdClose is enabled, within 60. Only after that is
        ' AutoRunningFlg expected back at "0".
        Assert.True(Ui.WaitFor(Function() f.cmdClose.Enabled, 60))
        Assert.Equal("0", AppProgramAdmin.AutoRunningFlg)
        ' Each bet line is its subitems joined by "|". The tests below split on "|" and pick
        ' fields by position.
        Dim lines As List(Of String) = Ui.Run(Function() f.lvwTohyo.Items.Cast(Of ListViewItem)().Select(Function(it) String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToList())
        Ui.Run(Sub() f.cmdClose.PerformClick())
        Return lines
    End Function

    <Fact>
    Public Sub TestModeSingleDayBetsTheTopRatedBoatsAndStoresThemWithPayoutsAndMailsTheSummary()
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "AutoMode", "1")
        Reg(AppProgramAdmin.REG_MAIL_SUBKEY, "MailFlg", "1")
        Reg(AppProgramAdmin.REG_MAIL_SUBKEY, "MailAddress", "taro@example.jp")
        ' Each character of the race string switches one race on, so "110000000000" bets races 1
        ' and 2 only.
        Venue("01", "1", "110000000000")
        Race("20250301", "01", 1, "1500", 5.0, 7.1, 6.2, 3.0, 4.0, 2.0)
        Race("20250301", "01", 2, "1530", 6.0, 5.0, 4.0, 3.0, 2.0, 1.0)
        Kekka("20250301", "01", 1, "1", "2-3-1", 1230)
        Kekka("20250301", "01", 1, "2", "2-3", 450)
        Kekka("20250301", "01", 2, "1", "1-3-2", 800)

        ' In race 1 the rates 7.1, 6.2 and 5.0 put boats 2, 3 and 1 on top, giving 2-3-1. That
        ' hits the 1230 result, and 1230 per 100 at a 200 stake pays 2,460. Race 2 bets 1-2-3
        ' against 1-3-2 and pays 0. The 2連単 result 2-3 is ignored because the bet type is 3連単.
        Assert.Equal({"2025/03/01|桐生|1R|3連単 2-3-1|200|2,460", "2025/03/01|桐生|2R|3連単 1-2-3|200|0"}, RunAuto("20250301", "20250301"))
        Assert.Equal(2L, Sql("SELECT COUNT(*) FROM TohyoRireki WHERE kaisaibi='20250301' AND kaijyoNo='01' AND autoMode='1' AND kenshu='1' AND kingaku=200"))
        Assert.Equal("2-3-1", Sql("SELECT kumiban FROM TohyoRireki WHERE raceNo=1"))
        Dim mail As String = Assert.Single(TestEnv.Mails())
        Assert.Contains("To: taro@example.jp", mail)
        ' The summary totals 2 bets, 2 × 200 = 400 yen staked and 2,460 paid back.
        Assert.Contains("投票数：2件" & vbCrLf & "投票金額：400円" & vbCrLf & "払戻金額：2,460円", mail)
        Assert.Contains("自動運転：結果をメールで送信しました。", File.ReadAllText(Path.Combine(AppProgramAdmin.LogCom.GetLogDirPath(), Format(Now, "yyyyMMdd") & ".log")))
    End Sub

    <Fact>
    Public Sub RacesFollowTheVenueAndRaceSettingsInDeadlineOrderWithTheRecommendedPlan()
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "AutoMode", "1")
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "1")
        Reg(AppProgramAdmin.REG_AUTOSET_OSUSUME_SUBKEY, "Kenshu", "2")
        Reg(AppProgramAdmin.REG_AUTOSET_OSUSUME_SUBKEY, "Kingaku", "100")
        ' Venue 01 bets races 1 and 3 and venue 05 bets race 2. Venue 02 is off, so its race 1 at
        ' 1400 is never bet even though every race of it is marked.
        Venue("01", "1", "101000000000")
        Venue("05", "1", "010000000000")
        Venue("02", "0", "111111111111")
        For r As Integer = 1 To 3
            ' Race r of venue 01 gets deadline 1430 + 30r: 1460, 1490 and 1520. Venue 05's race 2
            ' at 1510 therefore falls between races 1 and 3, giving the expected order 01-1, 05-2,
            ' 01-3.
            Race("20250301", "01", r, (1430 + r * 30).ToString(), 5.0, 5.0, 5.0, 6.0, 5.0, 5.0)
        Next
        Race("20250301", "05", 2, "1510", 5.0, 5.0, 5.0, 6.0, 5.0, 5.0)
        Race("20250301", "02", 1, "1400", 5.0, 5.0, 5.0, 6.0, 5.0, 5.0)

        ' Boat 4 alone has the top rate and the other five tie at 5.0. The expected 4-1 shows that
        ' ties go to the lower boat number. The plan, 2連単 at 100, comes from the recommended
        ' subkey because AutoSetPlan is 1.
        Assert.Equal({"桐生|1R|2連単 4-1|100", "多摩川|2R|2連単 4-1|100", "桐生|3R|2連単 4-1|100"},
                     RunAuto("20250301", "20250301").Select(Function(l) String.Join("|", l.Split("|"c).Skip(1).Take(4))))
    End Sub

    <Fact>
    Public Sub TestModePeriodCoversEveryDayOfTheRange()
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "AutoMode", "2")
        Venue("01", "1", "100000000000")
        Race("20250301", "01", 1, "1500", 6.0, 5.0, 4.0, 3.0, 2.0, 1.0)
        Race("20250303", "01", 1, "1500", 6.0, 5.0, 4.0, 3.0, 2.0, 1.0)
        Race("20250304", "01", 1, "1500", 6.0, 5.0, 4.0, 3.0, 2.0, 1.0)

        ' Only 03/01 and 03/03 are bet. 03/02 has no races, and 03/04 lies after the end of the
        ' range.
        Assert.Equal({"2025/03/01", "2025/03/03"}, RunAuto("20250301", "20250303").Select(Function(l) l.Split("|"c)(0)))
        Assert.Equal(2L, Sql("SELECT COUNT(*) FROM TohyoRireki WHERE autoMode='2'"))
    End Sub

    <Fact>
    Public Sub LiveModeVotesThroughTheSiteDepositsWhenShortAndSkipsAPastRace()
        Dim today As String = Now.ToString("yyyyMMdd")
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "AutoMode", "3")
        Reg(AppProgramAdmin.REG_AUTOSET_CUSTOM_SUBKEY, "Kingaku", "300")
        Reg(AppProgramAdmin.REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinFlg", "1")
        Reg(AppProgramAdmin.REG_AUTO_NYUKIN_SUBKEY, "AutoNyukinKingaku", "1000")
        Reg(AppProgramAdmin.REG_LOGIN_SUBKEY, "KanyushaNo", "12345678")
        For Each name As String In {"AnshoNo", "NinshoPassword", "TohyoPassword"}
            ' The passwords are stored as DPAPI CurrentUser data in Base64, so only the same
            ' Windows user can read them back.
            Reg(AppProgramAdmin.REG_LOGIN_SUBKEY, name, Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(
                System.Text.Encoding.UTF8.GetBytes("pw" & name), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)))
        Next
        AppProgramAdmin.BoatRaceBet.Login("1", "2", "3", "4")
        AppProgramAdmin.BoatRaceBet.Seisan()
        AppProgramAdmin.BoatRaceBet.DriverEnd()
        Venue("01", "1", "111000000000")
        ' Race 1 has deadline 0000, which is already past, so it is skipped. Races 2 and 3 close
        ' two minutes from now.
        Race(today, "01", 1, "0000", 6.0, 5.0, 4.0, 3.0, 2.0, 1.0)
        Race(today, "01", 2, Now.AddMinutes(2).ToString("HHmm"), 6.0, 5.0, 4.0, 3.0, 2.0, 1.0)
        ' Boats 6, 2 and 3 hold the top three rates here, giving 6-2-3.
        Race(today, "01", 3, Now.AddMinutes(2).ToString("HHmm"), 1.0, 5.0, 4.0, 3.0, 2.0, 6.0)

        Assert.Equal({"2R|3連単 1-2-3|300", "3R|3連単 6-2-3|300"}, RunAuto(today, today).Select(Function(l) String.Join("|", l.Split("|"c).Skip(2).Take(3))))
        Assert.Equal(2L, Sql("SELECT COUNT(*) FROM TohyoRireki WHERE autoMode='3' AND raceNo>1"))
        ' The expected balance counts one deposit of 1000 against two stakes of 300.
        Assert.Equal(1000L - 600L, AppProgramAdmin.BoatRaceBet.GetZandaka())
    End Sub

    ''' <summary>AutoConfirmForm's plan, bet type and stake, as the live run's confirmation shows them.</summary>
    Private Shared Function Confirm() As String
        Dim shown As String = Nothing
        Ui.Reset()
        ' The handler records the labels of the AutoConfirmForm and closes it with Cancel.
        ' Returning False leaves any other form to other handling.
        Ui.OnDialog(Function(f)
                        Dim c As AutoConfirmForm = TryCast(f, AutoConfirmForm)
                        If c Is Nothing Then Return False
                        shown = c.lblPlan.Text & "|" & c.lblKenshu.Text & "|" & c.lblKingaku.Text
                        c.cmdCancel.PerformClick()
                        Return True
                    End Function)
        Ui.Run(Sub()
                   Using c As New AutoConfirmForm()
                       c.ShowDialog()
                   End Using
               End Sub)
        Return shown
    End Function

    <Fact>
    Public Sub ConfirmationShowsTheStakeTheRunBets()
        ' Deleting the custom Kingaku that the constructor set to 200 makes the confirmation and
        ' the run both fall back to a stake of 100.
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\OOT\BlueDolphin2\" & AppProgramAdmin.REG_AUTOSET_CUSTOM_SUBKEY, True).DeleteValue("Kingaku")
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "AutoMode", "1")
        Venue("01", "1", "100000000000")
        Race("20250301", "01", 1, "1500", 6.0, 5.0, 4.0, 3.0, 2.0, 1.0)

        Assert.Equal("お客様設定|3連単|100 円", Confirm())
        Assert.Equal({"3連単 1-2-3|100"}, RunAuto("20250301", "20250301").Select(Function(l) String.Join("|", l.Split("|"c).Skip(3).Take(2))))
        Reg(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "AutoSetPlan", "1")
        Reg(AppProgramAdmin.REG_AUTOSET_OSUSUME_SUBKEY, "Kenshu", "2")
        Reg(AppProgramAdmin.REG_AUTOSET_OSUSUME_SUBKEY, "Kingaku", "500")
        Assert.Equal("お勧め設定|2連単|500 円", Confirm())
    End Sub

    <Fact>
    Public Sub ShushiListsEachDayAndTheTotalFromTheBetsAndResults()
        For Each bet As Object() In {New Object() {"20250301", 1, "1-2-3", 200}, New Object() {"20250301", 2, "1-2-3", 200}, New Object() {"20250302", 1, "4-5-6", 100}}
            ' A single Object() passed to the ParamArray is used as the array itself, so its four
            ' values bind to @p0 through @p3.
            Sql("INSERT INTO TohyoRireki VALUES (@p0, '01', @p1, '1', '1', @p2, @p3, '2025/03/01 10:00:00')", bet)
        Next
        Kekka("20250301", "01", 1, "1", "1-2-3", 1230)
        Kekka("20250301", "01", 2, "1", "3-2-1", 5000)
        Kekka("20250302", "01", 1, "1", "1-2-3", 900)
        Dim lines As List(Of String) = Nothing
        Ui.OnDialog(Function(f)
                        Dim shushi As ShushiForm = TryCast(f, ShushiForm)
                        If shushi Is Nothing Then Return False
                        lines = shushi.lvwShushi.Items.Cast(Of ListViewItem)().Select(Function(it) String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToList()
                        shushi.cmdClose.PerformClick()
                        Return True
                    End Function)

        Ui.Run(Sub()
                   Using main As New MainForm("20250301")
                       ' The private click handler is called through reflection, so renaming
                       ' ToolStripButtonShushi_Click breaks this test.
                       GetType(MainForm).GetMethod("ToolStripButtonShushi_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, {Nothing, EventArgs.Empty})
                   End Using
               End Sub)

        ' On 03/01 race 1 hits 1-2-3 and pays 1230 per 100 at a 200 stake, which is 2,460. Race 2
        ' misses, so 400 staked gives 2,060. On 03/02 the 4-5-6 bet misses 1-2-3, giving -100. The
        ' totals are 3 bets, 500 staked, 2,460 paid and 1,960.
        Assert.Equal({"2025/03/01|2|400|2,460|2,060", "2025/03/02|1|100|0|-100", "合計|3|500|2,460|1,960"}, lines)
    End Sub

End Class
