Option Explicit On

''' <summary>
''' Edits the four voting-account values, reading them through GetLoginValue on load and writing
''' them back on OK with the same protection GetLoginValue expects.
''' </summary>
Friend Class LoginSetForm

    ''' <summary>
    ''' A saved value of the voting account under REG_LOGIN_SUBKEY: "KanyushaNo" is kept as it is,
    ''' "AnshoNo", "NinshoPassword" and "TohyoPassword" protected for the current user as the licence
    ''' serial is. "" when nothing is saved or the value cannot be read.
    ''' </summary>
    Friend Shared Function GetLoginValue(ByVal pName As String) As String
        Dim saved As String = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, pName, "")
        ' An empty value needs no decoding, and the subscriber number is stored as plain text, so
        ' both are returned exactly as read.
        If saved = "" OrElse pName = "KanyushaNo" Then Return saved
        Try
            ' Reverses SaveProtectedValue: the Base64 text becomes bytes, those are unprotected
            ' for the current Windows user, and the UTF-8 bytes become a string again.
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(saved), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As System.Security.Cryptography.CryptographicException
            ' Data protected under a different user or machine, or damaged bytes, cannot be
            ' unprotected, so the field then opens blank.
            Return ""
        Catch ex As FormatException
            ' The stored text is not valid Base64.
            Return ""
        End Try
    End Function

    Private Sub LoginSetForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

            Me.txtKanyushaNo.Text = GetLoginValue("KanyushaNo")
            Me.txtAnshoNo.Text = GetLoginValue("AnshoNo")
            Me.txtNinshoPassword.Text = GetLoginValue("NinshoPassword")
            Me.txtTohyoPassword.Text = GetLoginValue("TohyoPassword")

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    ''' <summary>Stores a secret protected for the current user, as GetLoginValue reads it.</summary>
    Private Shared Sub SaveProtectedValue(ByVal pName As String, ByVal pValue As String)
        Dim wProtected() As Byte = System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(pValue), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
        RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, pName, Convert.ToBase64String(wProtected))
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try

            ' Each value is trimmed before saving, and only the subscriber number is stored
            ' readable; the other three go through SaveProtectedValue.
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyushaNo", Me.txtKanyushaNo.Text.Trim())
            SaveProtectedValue("AnshoNo", Me.txtAnshoNo.Text.Trim())
            SaveProtectedValue("NinshoPassword", Me.txtNinshoPassword.Text.Trim())
            SaveProtectedValue("TohyoPassword", Me.txtTohyoPassword.Text.Trim())

            ' Setting DialogResult before Close lets the caller's ShowDialog return OK; if a save
            ' throws, the form stays open and any values already written remain.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Try

            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

End Class
