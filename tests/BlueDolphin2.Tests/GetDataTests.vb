Imports System.Data.SQLite
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports BlueDolphin2

''' <summary>The day's data from the data server into the database and onto the main window.</summary>
Public Class GetDataTests

    ''' <summary>
    ''' A day used by no other test file, so its files under the data folder belong to this class
    ''' alone.
    ''' </summary>
    Private Const DAY As String = "20250703"
    ''' <summary>
    ''' One instance per test; ConfirmData, UpdateDeadLineTimeShoriStart and the period helpers are
    ''' all called on it.
    ''' </summary>
    Private ReadOnly gd As New GetData

    Public Sub New()
        TestEnv.ResetUserData()
        Ui.Reset()
        ' A test day of its own: venues 02 and 12 with races, 24 held without races ("|" = tab).
        Put("data/bangumi/" & DAY & "/KaisaiInfo.tsv", "kaisaibi|kaijyoNo|grade|nichime|saishubiFlg|title",
            DAY & "|02|2|3|0|", DAY & "|12|5|1|0|一般", DAY & "|24|4|6|1|優勝戦")
        ' The meeting file above gives venue 02 an empty title, the one NULL title the startup
        ' test counts, and venue 24 gets no rows here; deadlines are HHmm and every entry method
        ' is empty.
        Put("data/bangumi/" & DAY & "/RaceInfo.tsv", "kaisaibi|kaijyoNo|raceNo|raceName|denwaShimekiri|shinnyuHoho",
            DAY & "|02|1|予選|1512|", DAY & "|02|2|予選|1540|", DAY & "|02|3|特選|1608|", DAY & "|12|1|予選|1500|", DAY & "|12|2|予選|1530|")
        ' Only race 1 of venue 02 has entries, two of them.
        Put("data/bangumi/" & DAY & "/ShussoHyo.tsv", "kaisaibi|kaijyoNo|raceNo|teiban|torokuBango|senshuMei|zenkokuShoritsu",
            DAY & "|02|1|1|4444|山田太郎|6.5", DAY & "|02|1|2|5555|川上次郎|5.1")
        Put("data/bangumi/" & DAY & "/RaceKekka.tsv", "kaisaibi|kaijyoNo|raceNo|kenshu|kumiban|haraimodoshi", DAY & "|02|1|1|1-2-3|1230")
        ' 192 spaces put the term "118" at offset 192 of the record.
        Put("data/fantecho/20252.tsv", "torokuBango|kikan|naiyo", "4444|20252|" & Space(192) & "118")
        ' Venue code, then the home page address that startup stores under REG_HP_URL.
        Put("kyotei_com_info/hpdata/hp.dat", "02,http://www.example.jp/02/")
        ' Venue 12 race 2 on DAY gets a later deadline, 1545 instead of 1530; the second line is
        ' for another day and changes nothing shown.
        Put("kyotei_com_info/livedata/live1.dat", "20250703,12,2,1545", "20250704,02,1,0900")
    End Sub

    Private Sub Put(ByVal rel As String, ByVal ParamArray lines() As String)
        ' Files sit under the kyotei folder of the test data directory, mirroring the server's
        ' paths; the folder is created first.
        Dim file As String = Path.Combine(TestEnv.DataDir, "kyotei", rel)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        ' Every "|" becomes a tab, so no field can hold a literal "|"; lines are joined and ended
        ' with LF.
        IO.File.WriteAllText(file, String.Join(vbLf, lines).Replace("|", vbTab) & vbLf)
    End Sub

    Private Function Scalar(ByVal sql As String) As Long
        Using cn As SQLiteConnection = DBManager.GetConnectDB(), cmd As New SQLiteCommand(sql, cn)
            ' COUNT yields a 64-bit integer, converted with CLng.
            Return CLng(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>A RaceCell of the main window's private arrays lblInfo1 / lblInfo2 / chkRace.</summary>
    Private Function Cell(ByVal f As MainForm, ByVal name As String, ByVal ParamArray index() As Integer) As Object
        Return Ui.Run(Function() CType(GetType(MainForm).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Array).GetValue(index))
    End Function

    ''' <summary>As AppInitForm starts: tables, ConfirmData, deadlines, then the main window.</summary>
    Private Function StartMain() As MainForm
        DBManager.CheckCreateTable()
        ' Wait blocks until the load task ends, so the tables hold the day before the deadlines
        ' are updated and the window reads them.
        gd.ConfirmData(DAY).Wait()
        gd.UpdateDeadLineTimeShoriStart(DAY)
        Return Ui.Run(Function()
                          Dim f As New MainForm(DAY)
                          f.PrepareStartup()
                          Return f
                      End Function)
    End Function

    <Fact>
    Public Sub StartupLoadShowsTheHeldVenuesAndDeadlines()
        Dim f As MainForm = StartMain()

        Assert.Equal("[G1:3日目]", Cell(f, "lblInfo2", 2).Text)
        Assert.Equal("[初　日]", Cell(f, "lblInfo2", 12).Text)
        ' The HHmm deadline 1512 is shown as 15:12; race 2 of venue 12 shows the 15:45 from
        ' live1.dat, not the 15:30 from RaceInfo.
        Assert.Equal("15:12", Cell(f, "chkRace", 2, 1).Text)
        Assert.Equal("15:45", Cell(f, "chkRace", 12, 2).Text)
        ' Venue 24 is held but has no races and gets a red title; venue 01, absent from the
        ' meeting file, is shown closed.
        Assert.Equal(Color.Red, Cell(f, "lblInfo1", 24).BackColor)
        Assert.Equal("［休場］", Cell(f, "lblInfo2", 1).Text)
        Assert.Equal("http://www.example.jp/02/", AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_HP_URL, "02", ""))
        ' An empty field is NULL; the fan book and the other tables are loaded too.
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM KaisaiInfo WHERE title IS NULL"))
        ' One fan-book record, two entries and one payout: 1 + 2 + 1 = 4.
        Assert.Equal(4L, Scalar("SELECT (SELECT COUNT(*) FROM FanTecho WHERE kikan='20252') + (SELECT COUNT(*) FROM ShussoHyo) + (SELECT COUNT(*) FROM RaceKekka)"))
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub() f.Dispose())
    End Sub

    <Fact>
    Public Sub CheckButtonReplacesTheDaysProgramme()
        Dim f As MainForm = StartMain()
        ' The new programme moves race 1 of venue 02 to 15:20, drops its race 3 and leaves venue
        ' 12 with no races.
        Put("data/bangumi/" & DAY & "/RaceInfo.tsv", "kaisaibi|kaijyoNo|raceNo|raceName|denwaShimekiri|shinnyuHoho",
            DAY & "|02|1|予選|1520|", DAY & "|02|2|予選|1540|")

        Ui.Run(Sub() GetType(MainForm).GetMethod("ToolStripButtonCheck_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty}))

        Assert.True(Ui.WaitFor(Function() Cell(f, "chkRace", 2, 1).Text = "15:20"))
        Assert.Equal("―", Cell(f, "chkRace", 2, 3).Text)
        ' Venue 12 now looks like venue 24 did at startup: held, with no races.
        Assert.Equal(Color.Red, Cell(f, "lblInfo1", 12).BackColor)
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub() f.Dispose())
    End Sub

    <Fact>
    Public Sub MaintenanceShowsTheDatabaseAndInitialisesIt()
        DBManager.CheckCreateTable()
        gd.ConfirmData(DAY).Wait()
        Dim frm As DataBaseMaintenanceForm = Ui.Run(Function()
                                                        Dim d As New DataBaseMaintenanceForm()
                                                        d.Show()
                                                        Return d
                                                    End Function)
        ' The label counts one database.
        Assert.StartsWith("データベース（1）合計サイズ：", Ui.Run(Function() frm.lblMsg.Text))

        ' The queued Yes answers the confirmation box; the completion box follows.
        Ui.Answers.Enqueue(DialogResult.Yes)
        Ui.Run(Sub() frm.cmdDbRestruct.PerformClick())

        Assert.Equal({"全てのデータが削除されますが、よろしいですか？", "初期化が完了しました"}, Ui.Messages)
        ' All three tables are empty afterwards.
        Assert.Equal(0L, Scalar("SELECT (SELECT COUNT(*) FROM KaisaiInfo) + (SELECT COUNT(*) FROM FanTecho) + (SELECT COUNT(*) FROM TohyoRireki)"))
    End Sub

    <Fact>
    Public Sub FanBookPeriodsTurnInJulyAndJanuary()
        ' The period is the year followed by 1 for January to June and 2 from July; GetBFKikan
        ' gives the one before, reaching into the previous year from January.
        Assert.Equal("20251", gd.GetKikan("20250630"))
        Assert.Equal("20252", gd.GetKikan("20250701"))
        Assert.Equal("20251", gd.GetBFKikan("20250701"))
        Assert.Equal("20242", gd.GetBFKikan("20250101"))
    End Sub

    <Fact>
    Public Sub ADayTheServerLacksIsLoggedAndChangesNothing()
        DBManager.CheckCreateTable()
        gd.ConfirmData(DAY).Wait()

        ' The second day has no server files, so nothing is added: the three meeting rows remain
        ' and the missing file's path is logged.
        gd.ConfirmData("20250704").Wait()

        Assert.Equal(3L, Scalar("SELECT COUNT(*) FROM KaisaiInfo"))
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM KaisaiInfo WHERE kaisaibi='20250704'"))
        Assert.Contains("bangumi/20250704/KaisaiInfo.tsv", IO.File.ReadAllText(Directory.GetFiles(AppProgramAdmin.LogCom.GetLogDirPath())(0)))
    End Sub

End Class
