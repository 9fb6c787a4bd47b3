Imports System.IO
Imports System.Data.SQLite
Imports BlueDolphin2

''' <summary>お知らせ / 情報１ / 情報２, データ取込, データ出力 and 入出金残高照会: the forms opened directly.</summary>
Public Class NoticeImportExportTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from this reset. User data
    ''' and the UI recorder are cleared first and the tables are created last, because clearing the
    ''' user data would also drop any tables created before it.
    ''' </summary>
    Public Sub New()
        TestEnv.ResetUserData()
        Ui.Reset()
        DBManager.CheckCreateTable()
    End Sub

    ''' <summary>
    ''' The form is built and shown inside Ui.Run, so it belongs to the recorder's UI thread. Later
    ''' Ui.Run calls must read its controls on that same thread.
    ''' </summary>
    Private Shared Function Open(Of T As Form)(ByVal make As Func(Of T)) As T
        Return Ui.Run(Function()
                          Dim f As T = make()
                          f.Show()
                          Return f
                      End Function)
    End Function

    ''' <summary>
    ''' Each helper opens its own connection and disposes it at once, so no connection stays open
    ''' while a form works on the database.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String)
        Using cn As SQLiteConnection = DBManager.GetConnectDB(), cmd As New SQLiteCommand(sql, cn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row, boxed as the provider reads it.
    ''' </summary>
    Private Shared Function Scalar(ByVal sql As String) As Object
        Using cn As SQLiteConnection = DBManager.GetConnectDB(), cmd As New SQLiteCommand(sql, cn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub NoticeFormsShowTheServedTextOrANote()
        Dim app As String = Path.Combine(TestEnv.DataDir, "kyotei", "app", "bluedolphin2")
        Directory.CreateDirectory(Path.Combine(app, "msg_tokusen1"))
        File.WriteAllText(Path.Combine(app, "msg_com", "com.msg"), "共通のお知らせ" & vbLf & "二行目")
        File.WriteAllText(Path.Combine(app, "msg_tokusen1", "tokusen1.msg"), "特選の情報")
        ' The second file is deleted so that its form must show its fallback note. Its bytes are
        ' kept and written back in Finally, because every test in the run shares the copied data
        ' folder.
        Dim tokusen2 As String = Path.Combine(app, "msg_tokusen2", "tokusen2.msg")
        Dim saved() As Byte = If(File.Exists(tokusen2), File.ReadAllBytes(tokusen2), Nothing)
        File.Delete(tokusen2)
        ' This is a shared field, so it is reset in Finally and later tests never see it.
        AppProgramAdmin.StartupCommonNotice = "起動時のお知らせ"
        Try
            Dim info As InformationForm = Open(Function() New InformationForm())
            Dim tokusen1Form As MsgTokusen1Form = Open(Function() New MsgTokusen1Form())
            Dim tokusen2Form As MsgTokusen2Form = Open(Function() New MsgTokusen2Form())
            Ui.Run(Sub()
                       ' The served text has LF line breaks, but the form shows CRLF breaks, with
                       ' the startup notice and one blank line before the served text.
                       Assert.Equal("起動時のお知らせ" & vbCrLf & vbCrLf & "共通のお知らせ" & vbCrLf & "二行目", info.txtMsg.Text)
                       Assert.Equal("特選の情報", tokusen1Form.txtMsg.Text)
                       Assert.Equal("（メッセージを取得できませんでした。）", tokusen2Form.txtMsg.Text)
                       ' Closing only hides this form, so its Visible flag is checked. The other
                       ' two forms are disposed directly.
                       info.cmdClose.PerformClick()
                       Assert.False(info.Visible)
                       tokusen1Form.Dispose()
                       tokusen2Form.Dispose()
                   End Sub)
        Finally
            AppProgramAdmin.StartupCommonNotice = ""
            If saved IsNot Nothing Then File.WriteAllBytes(tokusen2, saved)
        End Try
    End Sub

    <Fact>
    Public Sub DataImportLoadsTheCheckedDay()
        Dim dayDir As String = Path.Combine(TestEnv.DataDir, "kyotei", "data", "bangumi", "20260105")
        Directory.CreateDirectory(dayDir)
        ' Spaces become tabs, so no field value can hold a space. A trailing space leaves an empty
        ' last field: "1030 " becomes "1030" followed by an empty shinnyuHoho.
        Dim tsv = Sub(table As String, text As String) File.WriteAllText(Path.Combine(dayDir, table & ".tsv"), Replace(text, " ", vbTab))
        tsv("KaisaiInfo", "kaisaibi kaijyoNo grade nichime saishubiFlg title" & vbLf & "20260105 02 G1 3 0 取込杯" & vbLf)
        tsv("RaceInfo", "kaisaibi kaijyoNo raceNo raceName denwaShimekiri shinnyuHoho" & vbLf & "20260105 02 1 予選 1030 " & vbLf)
        tsv("ShussoHyo", "kaisaibi kaijyoNo raceNo teiban torokuBango senshuMei kyubetsu nenrei taijyu shusshin zenkokuShoritsu zenkoku2ritsu tochiShoritsu tochi2ritsu motorbango motor2ritsu boatbango boat2ritsu " &
            "konsetsu11 konsetsu12 konsetsu21 konsetsu22 konsetsu31 konsetsu32 konsetsu41 konsetsu42 konsetsu51 konsetsu52 konsetsu61 konsetsu62 hayami" & vbLf)
        tsv("RaceKekka", "kaisaibi kaijyoNo raceNo kenshu kumiban haraimodoshi" & vbLf & "20260105 02 1 1 1-2-3 1230" & vbLf)
        ' As MainForm stores the server's list before it opens the form.
        AppProgramAdmin.RegistryCom.SaveCurrentUserRegistry(AppProgramAdmin.REG_USER_INFO, "DataImportList", "bangumi/20260105" & vbLf & "fantecho/20261" & vbLf)

        Dim f As DataImportForm = Open(Function() New DataImportForm())
        Ui.Run(Sub()
                   ' Both list entries are shown, but only the first is checked, so only that
                   ' day's folder is imported.
                   Assert.Equal({"bangumi/20260105", "fantecho/20261"}, f.lstData.Items.Cast(Of String)().ToArray())
                   f.lstData.SetItemChecked(0, True)
                   f.cmdImport.PerformClick()
               End Sub)
        ' The import finishes off the click. Its only sign of completion is the message box that
        ' the Ui watcher records, so the test waits up to 60 seconds for it.
        Assert.True(Ui.WaitFor(Function() Ui.Messages.Count > 0, 60))
        Ui.Run(Sub() f.Dispose())

        Assert.Equal({"データ取込が完了しました。"}, Ui.Messages)
        Assert.Equal("取込杯", Scalar("SELECT title FROM KaisaiInfo WHERE kaisaibi = '20260105' AND kaijyoNo = '02'"))
        Assert.Equal("1030", Scalar("SELECT denwaShimekiri FROM RaceInfo WHERE kaisaibi = '20260105' AND raceNo = 1"))
        ' System.Data.SQLite returns an INTEGER column as Int64, hence the Long literal.
        Assert.Equal(1230L, Scalar("SELECT haraimodoshi FROM RaceKekka WHERE kaisaibi = '20260105'"))
    End Sub

    <Fact>
    Public Sub DataExportWritesTheDaysRowsAsTsv()
        ' Two days are inserted and only the picked day is exported, so KaisaiInfo must hold
        ' exactly one data row.
        Exec("INSERT INTO KaisaiInfo VALUES ('20261216', '01', 'SG', '1', NULL, '出力杯'), ('20261217', '01', 'SG', '2', NULL, '翌日')")
        Exec("INSERT INTO ShussoHyo (kaisaibi, kaijyoNo, raceNo, teiban, senshuMei, zenkokuShoritsu) VALUES ('20261216', '01', 1, 1, '出力太郎', 6.5)")
        Exec("INSERT INTO RaceKekka VALUES ('20261216', '01', 1, '1', '1-2-3', 1230)")

        Dim f As DataExportForm = Open(Function() New DataExportForm())
        Ui.Run(Sub()
                   f.dtpKaisaibi.Value = New Date(2026, 12, 16)
                   f.cmdExport.PerformClick()
                   f.Dispose()
               End Sub)

        Dim dir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), AppProgramAdmin.APP_NAME, "Export", "20261216")
        Assert.Equal({"データを出力しました。" & vbCr & vbCr & dir}, Ui.Messages)
        ' Tabs become "|" so that empty fields stay visible in the expected strings.
        Dim lines = Function(table As String) File.ReadAllLines(Path.Combine(dir, table & ".tsv"), Text.Encoding.UTF8).Select(Function(l) Replace(l, vbTab, "|")).ToArray()
        Assert.Equal({"kaisaibi|kaijyoNo|grade|nichime|saishubiFlg|title", "20261216|01|SG|1||出力杯"}, lines("KaisaiInfo"))
        ' No RaceInfo row was inserted, so its file holds only the header.
        Assert.Equal({"kaisaibi|kaijyoNo|raceNo|raceName|denwaShimekiri|shinnyuHoho"}, lines("RaceInfo"))
        ' ShussoHyo has 31 columns and so 30 separators. The value 6.5 lands in the 11th column,
        ' zenkokuShoritsu, and is followed by 20 empty fields.
        Assert.Equal("20261216|01|1|1||出力太郎|||||6.5" & StrDup(20, "|"), lines("ShussoHyo")(1))
        Assert.Equal({"kaisaibi|kaijyoNo|raceNo|kenshu|kumiban|haraimodoshi", "20261216|01|1|1|1-2-3|1230"}, lines("RaceKekka"))
    End Sub

    <Fact>
    Public Sub BalanceFormDepositsAndSettlesWithTheSavedAccount()
        ' No account is saved yet, so opening the form raises one message asking for the
        ' subscriber number.
        Dim f As NyuShukkinZandakaForm = Open(Function() New NyuShukkinZandakaForm())
        Assert.True(Ui.WaitFor(Function() Ui.Messages.Count > 0))
        Assert.Equal({"加入者番号を入力してください。"}, Ui.Messages)
        Ui.Run(Sub() f.Dispose())

        ' As LoginSetForm stores them.
        AppProgramAdmin.RegistryCom.SaveCurrentUserRegistry(AppProgramAdmin.REG_LOGIN_SUBKEY, "KanyushaNo", "12345678")
        For Each name As String In {"AnshoNo", "NinshoPassword", "TohyoPassword"}
            ' Each value is protected with DPAPI for the current user and stored as Base64, so the
            ' form can unprotect it under the same account.
            Dim secret() As Byte = System.Security.Cryptography.ProtectedData.Protect(Text.Encoding.UTF8.GetBytes("pw" & name), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
            AppProgramAdmin.RegistryCom.SaveCurrentUserRegistry(AppProgramAdmin.REG_LOGIN_SUBKEY, name, Convert.ToBase64String(secret))
        Next
        f = Open(Function() New NyuShukkinZandakaForm())
        ' The balance loads after the form opens, so the test waits until the label gains its yen
        ' suffix.
        Assert.True(Ui.WaitFor(Function() f.lblZandaka.Text.EndsWith(" 円")))
        Ui.Run(Sub()
                   ' The suffix and the commas are removed before parsing: "12,345 円" becomes
                   ' 12345.
                   Dim before As Long = CLng(Replace(Replace(f.lblZandaka.Text, " 円", ""), ",", ""))
                   f.txtNyukin.Text = "3000"
                   f.cmdNyukin.PerformClick()
                   ' A deposit of 3000 on 12345 should show "15,345 円".
                   Assert.Equal(Format(before + 3000, "#,##0") & " 円", f.lblZandaka.Text)
                   f.cmdSeisan.PerformClick()
                   Assert.Equal("0 円", f.lblZandaka.Text)
                   f.Dispose()
               End Sub)
        ' Messages is never cleared during this test, so exactly one entry means the deposit and
        ' the settlement raised no message box.
        Assert.Single(Ui.Messages)
    End Sub

End Class
