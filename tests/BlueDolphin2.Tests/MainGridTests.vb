Imports System.IO
Imports System.Reflection
Imports BlueDolphin2

''' <summary>
''' The venue/race grid of the main window, its buttons, the browser and log
''' folder links, and the error report, through MainForm's own handlers.
''' </summary>
Public Class MainGridTests

    ''' <summary>
    ''' Public is included so Field and Prop also find public members such as the WithEvents
    ''' properties.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    ''' <summary>
    ''' Keyed by process id so separate test processes write to separate files.
    ''' </summary>
    Private ReadOnly opened As String = Path.Combine(Path.GetTempPath(), "bluedolphin2-tests-opened-" & Process.GetCurrentProcess().Id)

    Public Sub New()
        TestEnv.ResetUserData()
        Ui.Reset()
        DBManager.CheckCreateTable()
        ' xdg-open hands what it opens to $BROWSER on a bare desktop: a script records it.
        Dim browser As String = opened & ".sh"
        ' The script appends its first argument as a line, so every open during a test adds one
        ' line.
        File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & opened & """" & vbLf)
        ' Made executable, otherwise it could not be run as $BROWSER.
        Process.Start("chmod", "+x """ & browser & """").WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", browser)
        ' Removed so WaitOpened only sees what this test opened.
        File.Delete(opened)
    End Sub

    Private Shared Function Field(ByVal form As MainForm, ByVal name As String) As Object
        ' WithEvents members are properties over a hidden field.
        Dim p As PropertyInfo = GetType(MainForm).GetProperty(name, Flags)
        ' Falls back to the field when no property has that name; if neither exists, GetField
        ' returns Nothing and GetValue throws.
        Return If(p IsNot Nothing, p.GetValue(form), GetType(MainForm).GetField(name, Flags).GetValue(form))
    End Function

    Private Shared Function CallPrivate(ByVal form As MainForm, ByVal name As String, ParamArray args() As Object) As Object
        Return GetType(MainForm).GetMethod(name, Flags).Invoke(form, args)
    End Function

    Private Shared Function Cell(ByVal cells As Object, ParamArray index() As Integer) As Object
        ' One index per dimension, as in Cell(chkRace, venue, race).
        Return CType(cells, Array).GetValue(index)
    End Function

    Private Shared Function State(ByVal raceCell As Object) As CheckState
        Return CType(Prop(raceCell, "CheckState"), CheckState)
    End Function

    Private Shared Function Prop(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetProperty(name, Flags).GetValue(target)
    End Function

    ''' <summary>A main window in the period mode, where every venue is open for choosing.</summary>
    Private Shared Function OpenPeriodWindow() As MainForm
        ' Saved before the window is built so the mode is in place when PrepareStartup reads the
        ' settings.
        AppProgramAdmin.RegistryCom.SaveCurrentUserRegistry(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "AutoMode", "2")
        Return Ui.Run(Function()
                          Dim form As New MainForm("20261215")
                          form.PrepareStartup()
                          form.Show()
                          Return form
                      End Function)
    End Function

    Private Function WaitOpened(ByVal what As String) As Boolean
        ' Polls until the recorded file exists and contains what; 10 is passed to WaitFor as its
        ' limit.
        Return Ui.WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllText(opened).Contains(what), 10)
    End Function

    <Fact>
    Public Sub GridClickKeysAndTabWorkOnTheCellsOfMergedRanges()
        Dim form As MainForm = OpenPeriodWindow()
        Ui.Run(Sub()
                   Dim grid = CType(Field(form, "raceGrid"), C1.Win.C1FlexGrid.C1FlexGrid)
                   ' Venue 14 is the second block of the second band: its box spans columns 7-9 of row
                   ' 35. A click on the third column of that merged range checks the venue.
                   Dim x As Integer = Enumerable.Range(0, 9).Sum(Function(c) grid.Cols(c).Width) + 2
                   Dim y As Integer = Enumerable.Range(0, 35).Sum(Function(r) grid.Rows(r).Height) + 2
                   Dim click As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
                   ' Both the down and the up events are sent, as a real click would send them.
                   CallPrivate(form, "RaceGridMouseDown", grid, click)
                   CallPrivate(form, "RaceGridMouseUp", grid, click)
                   Dim venue = Cell(Field(form, "chkKaijyo"), 14)
                   Assert.Equal(CheckState.Checked, State(venue))
                   ' Checking the venue also checks all 12 of its races.
                   For race As Integer = 1 To 12
                       Assert.Equal(CheckState.Checked, State(Cell(Field(form, "chkRace"), 14, race)))
                   Next

                   ' Tab from the venue box goes to race 1's box (the race number is a caption), and
                   ' Space there unchecks race 1.
                   grid.Select(35, 7)
                   ' True means the move happened; from row 35, column 7 it lands on row 37,
                   ' column 9.
                   Assert.True(CBool(CallPrivate(form, "MoveRaceTab", True)))
                   Assert.Equal(37, grid.Row)
                   Assert.Equal(9, grid.Col)
                   CallPrivate(form, "RaceGridKeyDown", grid, New KeyEventArgs(Keys.Space))
                   Assert.Equal(CheckState.Unchecked, State(Cell(Field(form, "chkRace"), 14, 1)))

                   ' The chosen races reach the registry as AutoStart saves them.
                   CallPrivate(form, "SaveRegKaijyo", 14)
                   ' One character per race, 1 to 12: race 1 unchecked gives "0" followed by
                   ' eleven "1".
                   Assert.Equal("011111111111", AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_AUTOSET_COM_SUBKEY, "Kaijyo14Race", ""))
                   form.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AllOnChecksEveryOpenVenueAndAllOffClearsThem()
        Dim form As MainForm = OpenPeriodWindow()
        Ui.Run(Sub()
                   ' All-on reaches both the first venue and race 12 of venue 24; all-off clears
                   ' them and also disables the race boxes.
                   CType(Field(form, "cmdAllCheckON"), Button).PerformClick()
                   Assert.Equal(CheckState.Checked, State(Cell(Field(form, "chkKaijyo"), 1)))
                   Assert.Equal(CheckState.Checked, State(Cell(Field(form, "chkRace"), 24, 12)))
                   CType(Field(form, "cmdAllCheckOFF"), Button).PerformClick()
                   Assert.Equal(CheckState.Unchecked, State(Cell(Field(form, "chkKaijyo"), 1)))
                   Assert.Equal(CheckState.Unchecked, State(Cell(Field(form, "chkRace"), 24, 12)))
                   Assert.False(CBool(Prop(Cell(Field(form, "chkRace"), 24, 12), "Enabled")))
                   form.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub VenueTitleOpensTheStoredHomePage()
        ' Stored before the window opens; activating venue 14's title label passes the address to
        ' the browser script, which records it.
        AppProgramAdmin.RegistryCom.SaveCurrentUserRegistry(AppProgramAdmin.REG_HP_URL, "14", "https://www.example.jp/venue/14/")
        Dim form As MainForm = OpenPeriodWindow()
        Ui.Run(Sub() CallPrivate(form, "ActivateRaceCell", Cell(Field(form, "lblInfo1"), 14)))
        Assert.True(WaitOpened("https://www.example.jp/venue/14/"))
        Ui.Run(Sub() form.Close())
    End Sub

    <Fact>
    Public Sub OfficialSiteButtonOpensTheBrowser()
        Dim form As MainForm = OpenPeriodWindow()
        ' The button opens a fixed site address through the same browser script.
        Ui.Run(Sub() CType(Field(form, "ToolStripButtonOfficialHp"), ToolStripButton).PerformClick())
        Assert.True(WaitOpened("http://www.boatrace.jp"))
        Ui.Run(Sub() form.Close())
    End Sub

    <Fact>
    Public Sub LogMenuOpensTheLogFolderOrSaysThereIsNone()
        Dim form As MainForm = OpenPeriodWindow()
        ' With no log folder yet, the first click only shows a message; LogFileWrite creates the
        ' folder, and the second click opens its path.
        Ui.Run(Sub() CType(Field(form, "ToolStripMenuItemLog"), ToolStripMenuItem).PerformClick())
        Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("データフォルダがありません。")))
        AppProgramAdmin.LogCom.LogFileWrite("test")
        Ui.Run(Sub() CType(Field(form, "ToolStripMenuItemLog"), ToolStripMenuItem).PerformClick())
        Assert.True(WaitOpened(AppProgramAdmin.LogCom.GetLogDirPath()))
        Ui.Run(Sub() form.Close())
    End Sub

    <Fact>
    Public Sub ErrorsAreReportedExceptTheSiteMessagesAndDuringAnAutomaticRun()
        Dim errorLog As String = Path.Combine(AppProgramAdmin.LogCom.GetLogDirPath(), "Error.log")
        ' A general error is written to Error.log and mailed once to ERR_MAIL_ADD_TO with its
        ' message.
        AppProgramAdmin.Exception_Shori(New InvalidOperationException("grid failure"))
        Assert.Contains("grid failure", File.ReadAllText(errorLog))
        Dim mail As String = Assert.Single(TestEnv.Mails())
        Assert.Contains("To: " & AppProgramAdmin.ERR_MAIL_ADD_TO, mail)
        Assert.Contains("grid failure", mail)

        ' This message is neither written to Error.log nor mailed: the mail count stays at one.
        AppProgramAdmin.Exception_Shori(New Exception("加入者番号を入力してください。"))
        Assert.DoesNotContain("加入者番号", File.ReadAllText(errorLog))
        Assert.Single(TestEnv.Mails())

        ' While the automatic run flag is "1", the error goes to the day's yyyyMMdd.log instead of
        ' Error.log; the flag is put back before the assertions.
        AppProgramAdmin.AutoRunningFlg = "1"
        AppProgramAdmin.Exception_Shori(New Exception("during the run"))
        AppProgramAdmin.AutoRunningFlg = "0"
        Assert.DoesNotContain("during the run", File.ReadAllText(errorLog))
        Assert.Contains("during the run", File.ReadAllText(Path.Combine(AppProgramAdmin.LogCom.GetLogDirPath(), Format(Now, "yyyyMMdd") & ".log")))
    End Sub

    <Fact>
    Public Sub TrainingTermIsCutAtItsByteOffsetBehindAKanjiName()
        ' Shift-JIS record: number, a kanji name (two bytes a character), then the 期 at bytes 192-194.
        Dim sjis = System.Text.Encoding.GetEncoding("shift-jis")
        Using cn = DBManager.GetConnectDB()
            For Each racer In {New With {.no = "4001", .ki = "098"}, New With {.no = "4002", .ki = "121"}}
                ' Four digits plus four kanji at two bytes each make a 12-byte head, padded with
                ' 192 - 12 = 180 spaces. As characters that is 4 + 4 + 180 = 188, so the term sits
                ' at character 188 but byte 192; only a byte-based cut finds it.
                Dim head As Byte() = sjis.GetBytes(racer.no & "山田太郎")
                Dim record As String = sjis.GetString(head) & New String(" "c, 192 - head.Length) & racer.ki & New String(" "c, 8)
                Using cmd As New System.Data.SQLite.SQLiteCommand("INSERT INTO FanTecho VALUES (@no, '20262', @naiyo)", cn)
                    cmd.Parameters.AddWithValue("@no", racer.no)
                    cmd.Parameters.AddWithValue("@naiyo", record)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Dim form As MainForm = OpenPeriodWindow()
        ' The higher of the two terms, 98 and 121, is expected.
        Assert.Equal(121, Ui.Run(Function() CInt(CallPrivate(form, "GetMaxYoseiki", "20262"))))
        Ui.Run(Sub() form.Close())
    End Sub

End Class
