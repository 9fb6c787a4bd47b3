Option Explicit On

''' <summary>
''' Dialog for choosing a period of race days. The caller passes both ends as "yyyyMMdd" text and
''' reads them back with GetKaisaiDateF and GetKaisaiDateT after the dialog closes.
''' </summary>
Friend Class SelectKaisaibiKikanForm

    '開催日(yyyyMMdd) 開始・終了
    Private _KaisaibiF As String
    Private _KaisaibiT As String

    Public Sub New(ByVal pKaisaibiF As String, ByVal pKaisaibiT As String)

        MyBase.New()
        InitializeComponent()
        _KaisaibiF = pKaisaibiF
        _KaisaibiT = pKaisaibiT

    End Sub

    ''' <summary>The first day of the period as "yyyyMMdd".</summary>
    Public Function GetKaisaiDateF() As String
        Return _KaisaibiF
    End Function

    ''' <summary>The last day of the period as "yyyyMMdd".</summary>
    Public Function GetKaisaiDateT() As String
        Return _KaisaibiT
    End Function

    Private Sub SelectKaisaibiKikanForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon

            Dim wDate As Date
            ' Each end is parsed on its own. Bad text for one end leaves only that picker at its
            ' starting value.
            If Date.TryParseExact(_KaisaibiF, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, wDate) Then
                Me.dtpKaisaibiF.Value = wDate
            End If
            ' The same wDate variable is reused, but it is only assigned to a picker when this
            ' second parse succeeds.
            If Date.TryParseExact(_KaisaibiT, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, wDate) Then
                Me.dtpKaisaibiT.Value = wDate
            End If

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Try

            ' A period that ends before it starts has no day to run.
            If Me.dtpKaisaibiF.Value.Date > Me.dtpKaisaibiT.Value.Date Then
                MsgBoxTop("開始日には終了日以前の日付を指定してください", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Both ends are stored only after the order check passes, so a rejected period or a
            ' Cancel keeps the values passed in. The check compares dates only, so equal start and
            ' end days are accepted as a one-day period.
            _KaisaibiF = Me.dtpKaisaibiF.Value.ToString("yyyyMMdd")
            _KaisaibiT = Me.dtpKaisaibiT.Value.ToString("yyyyMMdd")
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
