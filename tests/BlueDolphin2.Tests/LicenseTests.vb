Imports BlueDolphin2

''' <summary>The licence dialog's check against the licence server.</summary>
Public Class LicenseTests

    Public Sub New()
        TestEnv.ResetUserData()
    End Sub

    <Fact>
    Public Sub RegistrationRefusedByTheServerKeepsTheMessageAndStoresNothing()
        ' Refused by the server, the check returns False, keeps the server's message in
        ' LicenseFailureMessage, and stores neither user ID nor serial in the registry.
        Assert.False(AppProgramAdmin.AuthenticateDolphin("AB12", "SERIAL-1", True, "山田 太郎", "taro@example.jp"))

        Assert.Equal("ユーザーID、シリアルNo.、または端末の登録情報が一致しません。", AppProgramAdmin.LicenseFailureMessage)
        Assert.Equal("", AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_USER_INFO, "LicenseUserID", ""))
        Assert.Equal("", AppProgramAdmin.RegistryCom.GetCurrentUserRegistry(AppProgramAdmin.REG_USER_INFO, "LicenseSerial", ""))
    End Sub

End Class
