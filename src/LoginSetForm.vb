' TODO(issue 6): the form is declared for the build only; GetLoginValue is final.
Friend Class LoginSetForm
    Inherits Form

    ''' <summary>
    ''' A saved value of the voting account under REG_LOGIN_SUBKEY: "KanyushaNo" is kept as it is,
    ''' "AnshoNo", "NinshoPassword" and "TohyoPassword" protected for the current user as the licence
    ''' serial is. "" when nothing is saved or the value cannot be read.
    ''' </summary>
    Friend Shared Function GetLoginValue(ByVal pName As String) As String
        Dim saved As String = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, pName, "")
        If saved = "" OrElse pName = "KanyushaNo" Then Return saved
        Try
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(saved), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As System.Security.Cryptography.CryptographicException
            Return ""
        Catch ex As FormatException
            Return ""
        End Try
    End Function

End Class
