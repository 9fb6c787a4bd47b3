Option Explicit On

''' <summary>
''' Dialog for choosing one race day. The caller passes the day as "yyyyMMdd" text and reads the
''' result back with GetKaisaiDate after the dialog closes.
''' </summary>
Friend Class SelectKaisaibiForm

    '開催日(yyyyMMdd)
    Private _Kaisaibi As String

    Public Sub New(ByVal pKaisaibi As String)

        MyBase.New()
        InitializeComponent()
        _Kaisaibi = pKaisaibi

    End Sub

    ''' <summary>The chosen day as "yyyyMMdd": the given day until OK is pressed.</summary>
    Public Function GetKaisaiDate() As String
        Return _Kaisaibi
    End Function

    Private Sub SelectKaisaibiForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

            Dim wDate As Date
            ' Text that is not an exact "yyyyMMdd" day, including an empty string, leaves the
            ' picker at its own starting value.
            If Date.TryParseExact(_Kaisaibi, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, wDate) Then
                Me.dtpKaisaibi.Value = wDate
            End If

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try

            ' Only OK overwrites the field. After Cancel, GetKaisaiDate still returns the text
            ' passed to the constructor, even if it never parsed.
            _Kaisaibi = Me.dtpKaisaibi.Value.ToString("yyyyMMdd")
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
