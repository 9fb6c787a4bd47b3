' Holds the program's shared settings (screen size, server and mail endpoints, registry key names,
' shared helper objects) and the startup licence check. On startup, GetUserInfo reads the saved
' user ID and protected serial from the registry and calls AuthenticateDolphin in check mode. The
' register path calls AuthenticateDolphin with save set, which also writes the ID and serial. Both
' paths post to the licence server with a per-user device token kept by GetLicenseDeviceToken,
' then store the returned status values and the notice texts. Exception_Shori is the common error
' handler: it only logs during automatic runs, and otherwise emails unexpected errors.
Imports System.Net
Imports Kcommon
Imports BoatRaceCom

''' <summary>
''' Module members are shared program-wide, and their initializers run in declaration order before
''' first use, so a field may only build on fields declared above it.
''' </summary>
Module AppProgramAdmin

    '----------------------------
    '---カラー定数（Window）
    '----------------------------
    'フォーカスがある場合
    Public FR_COLOR_ACTIVE As Color = System.Drawing.Color.RoyalBlue
    'フォーカスがない場合
    Public FR_COLOR_DEACTIVE As Color = System.Drawing.Color.Gray
    'フォーカス文字色の場合
    Public FR_COLOR_NORMAL As Color = System.Drawing.Color.Black

    '************************************************************************
    ' <summary>
    ' 実行スクリーン・サイズ
    ' </summary>
    Public MONITOR_SIZE_W As Integer = 1024
    ''' <summary>
    ''' Default execution screen size in pixels (1024 x 768).
    ''' </summary>
    Public MONITOR_SIZE_H As Integer = 768

    '************************************************************************
    ' <summary>
    ' アプリケーションタイトル
    ' </summary>
    Public APP_TITLE As String = "BlueDolphin2"
    ''' <summary>
    ''' Taken from the assembly name at startup; LogCom and ErrorCom receive it to identify this
    ''' program.
    ''' </summary>
    Public APP_NAME As String = My.Application.Info.AssemblyName


    '----------------------------
    '---サイト登録情報
    '----------------------------
    ' HPサイト
    Public SITE_PHP_PG_URL As String = "http://www.racedata.example/kyotei/app/bluedolphin2/admin/"
    ''' <summary>
    ''' Script names only; they carry no host part.
    ''' </summary>
    Public PHP_PG_GET_USERINFO As String = "pg_get_userinfo.php"
    Public PHP_PG_GET_DATETIME As String = "pg_get_datetime.php"
    Public PHP_PG_USERINFO_REGISTATION As String = "pg_userinfo_registation.php"
    Public PATTERN_FOLDER_URL As String = "http://www.racedata.example/kyotei/app/bluedolphin2/pattern/"
    Public URL_MSG_COM As String = "http://www.racedata.example/kyotei/app/bluedolphin2/msg_com/com.msg"
    Public URL_MSG_TOKUSEN1 As String = "http://www.racedata.example/kyotei/app/bluedolphin2/msg_tokusen1/tokusen1.msg"
    Public URL_MSG_TOKUSEN2 As String = "http://www.racedata.example/kyotei/app/bluedolphin2/msg_tokusen2/tokusen2.msg"
    Public URL_HELP As String = "http://www.racedata.example/kyotei/app/bluedolphin2/help/pdf/bluedolphin2.pdf"

    ' Datalink server
    Public URL_KYOTEI_COM_INFO As String = "http://www.racedata.example/kyotei/kyotei_com_info/"
    Public URL_KYOTEI_IMP_DATA As String = "http://www.racedata.example/kyotei/data/"

    ' Datalink server folder
    Public URL_LIVE_DATA As String = (URL_KYOTEI_COM_INFO + "livedata/")
    ''' <summary>
    ''' Built by concatenating onto URL_KYOTEI_COM_INFO, which therefore must stay declared above
    ''' these two lines or it would still be Nothing when they are initialized.
    ''' </summary>
    Public URL_HP_DATA As String = (URL_KYOTEI_COM_INFO + "hpdata/")

    ' dalalink file name
    Public LIVE1_DAT As String = "live1.dat"
    Public LIVE2_DAT As String = "live2.dat"
    Public HP_DAT As String = "hp.dat"
    Public IMPORT_DATA_LST As String = "import_datalist.dat"
    Public IMPORT_ALLDATA_LST As String = "import_alldatalist.dat"

    ' Error発生時の連絡先メールアドレス
    Public MAIL_ADD_FROM As String = "information@support-desk.example"
    Public MAIL_ADD_TO As String = "admin@support-desk.example"
    ''' <summary>
    ''' Empty means no extra OEM recipient is configured.
    ''' </summary>
    Public MAIL_ADD_TO_OEM As String = ""

    ' メールサーバーアカウント
    Public MAIL_SMTP_SERVER As String = "smtp.support-desk.example"
    Public MAIL_SMTP_SERVER_ACCOUNT_ID As String = "information@support-desk.example"
    ''' <summary>
    ''' Read from the environment at startup; if the variable is unset this is Nothing rather than
    ''' an empty string.
    ''' </summary>
    Public MAIL_SMTP_SERVER_ACCOUNT_PWD As String = Environment.GetEnvironmentVariable("DOLPHIN_SMTP_PASSWORD")
    Public MAIL_SMTP_SERVER_PORT_NO As Integer = 587

    ' Error発生時の連絡先メールアドレス
    Public ERR_MAIL_ADD_FROM As String = "information@support-desk.example"
    Public ERR_MAIL_ADD_TO As String = "admin@support-desk.example"
    Public ERR_MAIL_ADD_TO_OEM As String = ""

    ' メールサーバーアカウント
    Public ERR_MAIL_SMTP_SERVER As String = "smtp.support-desk.example"
    Public ERR_MAIL_SMTP_SERVER_ACCOUNT_ID As String = "information@support-desk.example"
    ''' <summary>
    ''' Same environment variable as the general mail account, so both accounts share one password.
    ''' </summary>
    Public ERR_MAIL_SMTP_SERVER_ACCOUNT_PWD As String = Environment.GetEnvironmentVariable("DOLPHIN_SMTP_PASSWORD")
    Public ERR_MAIL_SMTP_SERVER_PORT_NO As Integer = 587

    '-- 練習運用  0=通常　1=練習運用中（投票時に返事を返さず）
    Public Enabled_PracticeMentenanceFlg As Integer = 0

    '-- 投票メンテ練習運用　指定日付判定  YYYYMMDD
    Public Enabled_PracticeMentenanceDateFrom As String = "20160128"

    'Enabled_PracticeMentenanceMessage
    Public Enabled_PracticeMentenanceMessage As String = "投票システムの変更が発生しております。現在、" & vbNewLine &
                                                         "調査中ですので、投票システムに接続する機能は利用できません。"
    '----------------------------
    'レジストリキー定義
    '----------------------------
    ' 会社
    Public REG_COMPANY_KEY As String = "OOT"

    ' アプリケーション
    Public REG_APP_KEY As String = "BlueDolphin2"

    ' 利用者情報
    Public REG_USER_INFO As String = "UserInfo"

    ' 自動セット
    Public REG_AUTOSET_COM_SUBKEY As String = "Settings\AutoSet"
    ''' <summary>
    ''' Custom and Osusume sit one level below the common AutoSet subkey.
    ''' </summary>
    Public REG_AUTOSET_CUSTOM_SUBKEY As String = "Settings\AutoSet\Custom"
    Public REG_AUTOSET_OSUSUME_SUBKEY As String = "Settings\AutoSet\Osusume"

    ' ログイン
    Public REG_LOGIN_SUBKEY As String = "Settings\Login"

    ' 入金
    Public REG_NYUKIN_SUBKEY As String = "Settings\Nyukin"

    ' 自動入金
    Public REG_AUTO_NYUKIN_SUBKEY As String = "Settings\AutoNyukin"

    ' メール送信
    Public REG_MAIL_SUBKEY As String = "Settings\Mail"

    ' オッズ表
    Public REG_ODDS_HYO_SUBKEY As String = "Settings\OddsHyo"

    ' HP・ネット情報アドレス
    Public REG_HP_URL As String = "info\HpURL"
    ''' <summary>
    ''' Names under the info key for the two live-data addresses, next to the HP address.
    ''' </summary>
    Public REG_LIVE1_URL As String = "info\URL1"
    Public REG_LIVE2_URL As String = "info\URL2"

    '残高
    Public REG_ZANDAKA_SUBKEY As String = "Zandaka"

    '----------------------------
    '定数
    '----------------------------
    '開催状況（休場）
    Public KAIJYO_CLOSE_MOJI As String = "［休場］"

    '----------------------------
    'グローバル領域
    '----------------------------
    ' ユーザーID
    Public gUserId As String = ""

    'ＩＥサイトからの情報取得用
    Public BoatRaceBet As New BoatRaceBet("3")
    ''' <summary>
    ''' These shared objects are created once when the module initializes and are reused by every
    ''' caller.
    ''' </summary>
    Public BoatRaceInfo As New BoatRaceInfo()
    Public BoatRaceOfficialWeb As New BoatRaceOfficialWeb()
    Public BoatRaceDataAccess As New BoatRaceDataAccess()

    'ログファイルcom class 設定
    Public LogCom As New LogCom(APP_NAME)

    '-- 自動実行中か（1=自動実行中）
    Public AutoRunningFlg As String = "0"


    'レジストリ処理 class
    Public RegistryCom As New RegistryCom(REG_COMPANY_KEY, REG_APP_KEY)

    '形変換処理 class
    Public TypeChangeCom As New TypeChangeCom()

    '通信処理 class
    Public WebCom As New WebCom()

    '買い目処理　class
    Public KaimeCom As New KaimeCom

    'オッズ処理 Class
    Public OddsCom As New OddsCom


    '------------------------------------------------------------------------
    '　indexメニューに表示するお知らせサーバー取得データ
    '------------------------------------------------------------------------
    Friend LicenseFailureMessage As String = ""
    ''' <summary>
    ''' Filled by AuthenticateDolphin from the optional notice fields of a successful reply, and
    ''' reset to empty at the start of each successful check.
    ''' </summary>
    Friend StartupCommonNotice As String = ""
    Friend StartupIndividualNotice As String = ""


    ''' <summary>
    ''' The dummy form is placed far off-screen at 1x1 pixel, made TopMost and hidden from the
    ''' taskbar, then passed as the owner so the message box appears above other windows without a
    ''' visible parent. Using disposes the form once the dialog returns its result.
    ''' </summary>
    Function MsgBoxTop(ByVal pText As String, Optional ByVal pCaption As String = "", Optional ByVal pButtons As System.Windows.Forms.MessageBoxButtons = System.Windows.Forms.MessageBoxButtons.OK, Optional ByVal pIcon As System.Windows.Forms.MessageBoxIcon = System.Windows.Forms.MessageBoxIcon.None, Optional ByVal pDefBtn As System.Windows.Forms.MessageBoxDefaultButton = System.Windows.Forms.MessageBoxDefaultButton.Button1) As System.Windows.Forms.DialogResult

        'MsgBoxのみを表示する最前面のダミーForm
        Dim dummyForm As New System.Windows.Forms.Form
        dummyForm.StartPosition = FormStartPosition.Manual
        dummyForm.Location = New System.Drawing.Point(-10000, -10000)
        dummyForm.Size = New System.Drawing.Size(1, 1)
        dummyForm.TopMost = True
        dummyForm.ShowInTaskbar = False

        Using f As System.Windows.Forms.Form = dummyForm
            f.Show()

            Return System.Windows.Forms.MessageBox.Show(f, pText, pCaption, pButtons, pIcon, pDefBtn)

        End Using

    End Function

    '***********************************************************
    ' <summary>
    ' エラー処理
    ' </summary>
    ' <remarks> エラー処理時、呼出し</remarks>
    '***********************************************************
    Public Sub Exception_Shori(ByVal pEx As System.Exception)

        ' Any exception raised inside this handler itself reaches the outer Catch, which stops the
        ' whole process with End.
        Try

            '自動処理中であれば、ログ出力のみにする
            If AutoRunningFlg = "1" Then
                'ログ書出し

                Try
                    ' A failure to write the log is swallowed so that error handling during
                    ' automatic runs can never raise a dialog.
                    LogCom.LogFileWrite("例外発生（自動運転中のためダイアログ抑止）：" & pEx.Message & vbNewLine & pEx.StackTrace)
                Catch
                End Try

                Exit Sub

            End If

            ' Messages containing these phrases are expected user-facing conditions (insufficient
            ' balance, sales closed, wrong subscriber number or passwords, unable to log in,
            ' deposit or settle, cancellation). They fall into the empty branch and nothing is
            ' logged or mailed; any other message goes to the mail report.
            If InStr(pEx.Message, "購入可能な金額") <> 0 OrElse
               InStr(pEx.Message, "購入残高が不足") <> 0 OrElse
               InStr(pEx.Message, "舟券の販売が行われていません") <> 0 OrElse
               InStr(pEx.Message, "締切・欠場などの理由") <> 0 OrElse
               InStr(pEx.Message, "当該レース場は最終レース締切済み") <> 0 OrElse
               InStr(pEx.Message, "加入者番号") <> 0 OrElse
               InStr(pEx.Message, "暗証番号") <> 0 OrElse
               InStr(pEx.Message, "認証用パスワード") <> 0 OrElse
               InStr(pEx.Message, "投票用パスワード") <> 0 OrElse
               InStr(pEx.Message, "現在、ログインできません。") <> 0 OrElse
               InStr(pEx.Message, "現在、入金できません") <> 0 OrElse
               InStr(pEx.Message, "現在、精算できません") <> 0 OrElse
               InStr(pEx.Message, "キャンセル") <> 0 Then

            Else
                ' The SMTP settings come only from the ERR_ constants, not from the general mail
                ' account.
                Dim mailInfo As Kcommon.ErrorCom.tSmtpMailInfo

                '------------------
                ' OEM対応
                ' 本番
                mailInfo.toMailAddress = ERR_MAIL_ADD_TO
                mailInfo.fromMailAddress = ERR_MAIL_ADD_FROM
                mailInfo.smtpServer = ERR_MAIL_SMTP_SERVER
                mailInfo.smtpServerAccount = ERR_MAIL_SMTP_SERVER_ACCOUNT_ID
                mailInfo.smtpServerPassword = ERR_MAIL_SMTP_SERVER_ACCOUNT_PWD
                mailInfo.smtpPortNo = ERR_MAIL_SMTP_SERVER_PORT_NO


                ' gUserId is whatever the last successful authentication stored, or empty if none
                ' has run yet.
                Dim err As New Kcommon.ErrorCom(APP_TITLE, APP_NAME,
                                                gUserId, mailInfo, pEx, "", "")

                If err.LogWriteSend = "1" Then

                End If

            End If
        Catch ex As Exception
            ' エラー発生
            End

        End Try


    End Sub

    '***********************************************************
    ' <summary>
    ' ユーザー情報取得・確認
    ' </summary>
    '***********************************************************
    Public Function GetUserInfo(ByRef pForm As Form, pUserId As String) As Boolean

        ' Cleared first so that a return for a missing registry entry leaves no stale failure
        ' text.
        LicenseFailureMessage = ""

        ' An empty default means the value was never saved; the check then stops before any
        ' network call.
        Dim savedUserId As String = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "LicenseUserID", "")
        Dim savedSerial As String = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "LicenseSerial", "")
        ' Licences are only checked for the same user ID that was registered; a different pUserId
        ' returns False.
        If savedUserId = "" OrElse savedSerial = "" OrElse savedUserId <> pUserId Then
            Return False
        End If

        Try
            ' The serial was stored Base64-encoded and protected per Windows user. Bad Base64
            ' raises FormatException, and data protected under another account raises
            ' CryptographicException; both cases return False.
            Dim serial As String = Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(savedSerial), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
            ' Check mode creates no device token and saves no ID or serial; it only refreshes the
            ' status values on success.
            Return AuthenticateDolphin(savedUserId, serial, False)

        Catch ex As System.Security.Cryptography.CryptographicException
            Return False

        Catch ex As FormatException
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Maps a server status code to the message shown to the user. Any code not listed, including
    ''' an empty reply, gets the generic mismatch message.
    ''' </summary>
    Private Function DescribeLicenseFailure(status As String) As String

        Select Case status
            Case "DELETED"
                Return "このユーザーIDは削除されています。管理者にお問い合わせください。"
            Case "DISABLED"
                Return "このライセンスは無効になっています。管理者にお問い合わせください。"
            Case "SERIAL_CHANGED"
                Return "シリアルNo.が変更されました。管理者に新しい番号をご確認ください。"
            Case "EXPIRED"
                Return "ライセンスの有効期限が切れています。管理者にお問い合わせください。"
            Case "ALREADY_ACTIVE"
                Return "このライセンスは既に認証済みです。別のPCで使う場合は管理者に端末登録の解除をご依頼ください。"
            Case "INVALID_PROFILE"
                Return "氏名と有効な形式のメールアドレスを入力してください。"
            Case "RESET"
                Return "端末登録が解除されています。"

        End Select

        Return "ユーザーID、シリアルNo.、または端末の登録情報が一致しません。"

    End Function

    ''' <summary>
    ''' Returns the per-user device token in plain form; it creates and stores one only when create
    ''' is True.
    ''' </summary>
    Private Function GetLicenseDeviceToken(create As Boolean) As String

        Dim savedToken As String = RegistryCom.GetCurrentUserRegistry(REG_USER_INFO, "LicenseDeviceToken", "")
        If savedToken <> "" Then
            ' Unprotect can throw CryptographicException or FormatException; AuthenticateDolphin
            ' catches both.
            Return Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(savedToken), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))

        ElseIf Not create Then
            ' Check mode never creates a token, so a user who has not registered gets an empty
            ' result.
            Return ""

        End If

        Dim bytes(31) As Byte
        Dim newToken As String
        Dim savedTokenProtected() As Byte

        Using generator As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
            generator.GetBytes(bytes)
        End Using
        ' 32 random bytes become 64 hex characters once BitConverter's dashes are removed.
        newToken = BitConverter.ToString(bytes).Replace("-", "")
        ' Stored protected under the current Windows user, so the token cannot be read back under
        ' another account.
        savedTokenProtected = System.Security.Cryptography.ProtectedData.Protect(Text.Encoding.UTF8.GetBytes(newToken), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
        RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "LicenseDeviceToken", Convert.ToBase64String(savedTokenProtected))

        Return newToken

    End Function

    Friend Function AuthenticateDolphin(userId As String, serial As String, save As Boolean, Optional profileName As String = "", Optional emailAddress As String = "") As Boolean

        Dim serverUri As Uri = Nothing
        Dim serverUrl As String
        Dim requestBytes As Byte()
        Dim request As HttpWebRequest
        Dim responseText As String()

        ' encrypt and save user login for future startups
        Dim serialProtected As Byte()

        ' Preset to the connection failure text so that the early URL return and every caught
        ' exception leave it. Only the success path and the checks below overwrite it.
        LicenseFailureMessage = "ライセンス認証サーバーに接続できません。ネットワーク接続をご確認ください。"
        serverUrl = System.Configuration.ConfigurationManager.AppSettings("CommanderLicenseUrl")
        If Not Uri.TryCreate(serverUrl, System.UriKind.Absolute, serverUri) OrElse
            (serverUri.Scheme <> System.Uri.UriSchemeHttps AndAlso
             (serverUri.Scheme <> System.Uri.UriSchemeHttp OrElse serverUri.Host <> "127.0.0.1" OrElse serverUri.Port <> 8815)) OrElse
            serverUri.UserInfo <> "" Then
            Return False
        End If

        Try
            ' Passing save means registration may create a token here, while a check only reads an
            ' existing one.
            Dim deviceToken As String = GetLicenseDeviceToken(save)

            If deviceToken = "" Then
                ' In check mode a missing token is treated as not yet registered, so no failure
                ' message is left for display.
                If Not save Then
                    LicenseFailureMessage = ""
                End If
                Return False
            End If

            ' Every variable value is escaped with EscapeDataString so that an "&" or "=" in a
            ' user ID or serial cannot split the form fields. Action is "register" when saving and
            ' "check" otherwise.
            requestBytes = Text.Encoding.UTF8.GetBytes(
                "UserID=" & Uri.EscapeDataString(userId) & "&" &
                "SerialNo=" & Uri.EscapeDataString(serial) & "&" &
                "Action=" & If(save, "register", "check") & "&" &
                "UserName=" & Uri.EscapeDataString(profileName) & "&" &
                "Email=" & Uri.EscapeDataString(emailAddress) & "&" &
                "DeviceToken=" & Uri.EscapeDataString(deviceToken) & "&" &
                "Version=" & Uri.EscapeDataString(My.Application.Info.Version.ToString()) & "&" &
                "Notices=1")
            request = DirectCast(WebRequest.Create(serverUri), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = requestBytes.Length
            ' Redirects are not followed, so the request can never move to an address that the
            ' check above did not approve.
            request.AllowAutoRedirect = False
            request.Timeout = 10000
            request.ReadWriteTimeout = 10000

            Using requestStream As IO.Stream = request.GetRequestStream()
                requestStream.Write(requestBytes, 0, requestBytes.Length)
            End Using

            Using response As WebResponse = request.GetResponse()
                Using responseStream As New IO.StreamReader(response.GetResponseStream())
                    ' Only the first line is read, split on "$|". A missing line becomes one empty
                    ' field, which fails the YDATA test below and yields the generic mismatch
                    ' message.
                    responseText = If(responseStream.ReadLine(), "").Split(New String() {"$|"}, StringSplitOptions.None)
                End Using
            End Using

            If responseText(0) <> "YDATA" Then
                LicenseFailureMessage = DescribeLicenseFailure(responseText(0))
                ' In check mode the codes RESET, NDATA and SERIAL_CHANGED clear the message, so
                ' the startup path fails without showing text. In register mode every code keeps
                ' its description.
                If Not save AndAlso (Not (responseText(0) <> "RESET" AndAlso responseText(0) <> "NDATA") OrElse responseText(0) = "SERIAL_CHANGED") Then
                    LicenseFailureMessage = ""
                End If
                Return False
            End If

            ' Expects 5 or 7 fields: a one-digit status, an eight-digit expiry, a numeric user
            ' class and an eight-digit server day. A malformed reply returns False but keeps the
            ' connection message.
            If Not (((responseText.Length = 5 OrElse responseText.Length = 7) AndAlso Text.RegularExpressions.Regex.IsMatch(responseText(1), "^[0-9]$") AndAlso
                     Text.RegularExpressions.Regex.IsMatch(responseText(2), "^[0-9]{8}$") AndAlso Text.RegularExpressions.Regex.IsMatch(responseText(3), "^[0-9]+$")) AndAlso
                    Text.RegularExpressions.Regex.IsMatch(responseText(4), "^[0-9]{8}$")) Then
                Return False
            End If

            ' Both dates are exactly eight digits, so an ordinal string comparison orders them
            ' like numbers. An expiry earlier than the server day is rejected; the same day gives
            ' 0 and is accepted.
            If responseText(1) <> "1" OrElse String.CompareOrdinal(responseText(2), responseText(4)) < 0 Then
                Return False
            End If

            If save Then
                ' The serial is saved only on registration and uses the same protection that
                ' GetUserInfo later reverses.
                serialProtected = System.Security.Cryptography.ProtectedData.Protect(Text.Encoding.UTF8.GetBytes(serial), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
                RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "LicenseUserID", userId)
                RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "LicenseSerial", Convert.ToBase64String(serialProtected))
            End If

            ' These four values are refreshed on every successful check, not only on registration.
            RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "RiyoStatus", responseText(1))
            RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "YukoKigen", responseText(2))
            RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "UserKbn", responseText(3))
            RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "LicenseServerDay", responseText(4))

            ' Exception_Shori includes this ID in its error reports.
            gUserId = userId
            RegistryCom.SaveCurrentUserRegistry(REG_USER_INFO, "USERID", userId)
            StartupCommonNotice = ""
            StartupIndividualNotice = ""
            ' Fields 5 and 6 are Base64 UTF-8 texts. If either fails to decode, both notices are
            ' cleared, but the login still succeeds.
            If responseText.Length = 7 Then
                Try
                    StartupCommonNotice = Text.Encoding.UTF8.GetString(Convert.FromBase64String(responseText(5)))
                    StartupIndividualNotice = Text.Encoding.UTF8.GetString(Convert.FromBase64String(responseText(6)))
                Catch ex As FormatException
                    StartupCommonNotice = ""
                    StartupIndividualNotice = ""
                End Try
            End If

            ' Clearing the message marks success; every False return above keeps some text, except
            ' the check-mode cases that blank it deliberately.
            LicenseFailureMessage = ""
            Return True

        Catch ex As FormatException
            ' FormatException can also come from decoding the stored device token; like the other
            ' caught errors, it returns False with the connection message.
            Return False

        Catch ex As Net.WebException
            Return False

        Catch ex As IO.IOException
            Return False

        Catch ex As System.Security.Cryptography.CryptographicException
            Return False

        End Try

    End Function

End Module
