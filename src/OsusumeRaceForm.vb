Option Explicit On

''' <summary>
''' Dialog that picks one of five recommended-race rules and stores the 1-based position of the
''' chosen button as text in "OsusumeRace" under REG_AUTOSET_COM_SUBKEY.
''' </summary>
Friend Class OsusumeRaceForm

    ''' <summary>The rule buttons in the order of the stored values "1" to "5".</summary>
    Private Function RuleButtons() As RadioButton()
        Return {Me.rdoOsusume1, Me.rdoOsusume2, Me.rdoOsusume3, Me.rdoOsusume4, Me.rdoOsusume5}
    End Function

    Private Sub OsusumeRaceForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

            ' The default "1" selects the first button when nothing is saved. A stored value
            ' outside "1" to "5" leaves every button unchecked.
            Dim wOsusumeRace As String = RegistryCom.GetCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "OsusumeRace", "1")
            Dim rdo() As RadioButton = RuleButtons()
            For i As Integer = 0 To rdo.Length - 1
                rdo(i).Checked = ((i + 1).ToString() = wOsusumeRace)
            Next

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try

            Dim rdo() As RadioButton = RuleButtons()
            For i As Integer = 0 To rdo.Length - 1
                If rdo(i).Checked Then
                    ' Only a checked button writes. If none is checked, nothing is saved and the
                    ' previous value stays.
                    RegistryCom.SaveCurrentUserRegistry(REG_AUTOSET_COM_SUBKEY, "OsusumeRace", (i + 1).ToString())
                End If
            Next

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
