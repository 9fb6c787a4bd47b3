Option Explicit On

Imports System.IO
Imports System.Data.SQLite

''' <summary>
''' データ出力: writes a chosen day's KaisaiInfo, RaceInfo, ShussoHyo and RaceKekka rows as the data
''' server's TSV files (UTF-8, tab separated, the column names first, NULL as an empty field) under
''' MyDocuments\APP_NAME\Export\yyyyMMdd\(Table).tsv.
''' </summary>
Friend Class DataExportForm

    ''' <summary>
    ''' Every table here has a kaisaibi column, which the export query filters on, so FanTecho and
    ''' TohyoRireki are not exported.
    ''' </summary>
    Private Shared ReadOnly EXPORT_TABLES() As String = {"KaisaiInfo", "RaceInfo", "ShussoHyo", "RaceKekka"}

    Private Sub DataExportForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Icon = My.Resources.SoftIcon
            ' The picker starts at today.
            Me.dtpKaisaibi.Value = Today

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdExport_Click(sender As System.Object, e As System.EventArgs) Handles cmdExport.Click
        Try

            ' Gives the day as yyyyMMdd, the same key GetData stores, and also names the output
            ' folder.
            Dim kaisaibi As String = Format(Me.dtpKaisaibi.Value, "yyyyMMdd")
            Dim dirPath As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, APP_NAME, "Export", kaisaibi)
            ' An existing day folder is kept, and the files inside are overwritten below.
            Directory.CreateDirectory(dirPath)

            Using cn As SQLiteConnection = DBManager.GetConnectDB()
                For Each table As String In EXPORT_TABLES
                    ' The table name is joined into the text because identifiers cannot be bound;
                    ' it only ever comes from EXPORT_TABLES.
                    Using cmd As New SQLiteCommand("SELECT * FROM " & table & " WHERE kaisaibi = @kaisaibi", cn)
                        cmd.Parameters.AddWithValue("@kaisaibi", kaisaibi)
                        ' The False argument overwrites any existing file, and UTF8Encoding(False)
                        ' writes no byte-order mark.
                        Using dr As SQLiteDataReader = cmd.ExecuteReader(),
                              sw As New StreamWriter(Path.Combine(dirPath, table & ".tsv"), False, New System.Text.UTF8Encoding(False))
                            ' The header takes the reader's column names, so each file follows its
                            ' table's column order. A day with no rows still gets a header line.
                            Dim fields(dr.FieldCount - 1) As String
                            For i As Integer = 0 To dr.FieldCount - 1
                                fields(i) = dr.GetName(i)
                            Next
                            ' The array is reused for each data row below, since every row has the
                            ' same field count.
                            sw.WriteLine(Join(fields, vbTab))
                            While dr.Read()
                                For i As Integer = 0 To dr.FieldCount - 1
                                    ' NULL is written as an empty field; numbers without the user's number format.
                                    fields(i) = Convert.ToString(dr.GetValue(i), System.Globalization.CultureInfo.InvariantCulture)
                                Next
                                sw.WriteLine(Join(fields, vbTab))
                            End While
                        End Using
                    End Using
                Next
            End Using

            ' The message shows the folder path so the files can be found.
            Call MsgBoxTop("データを出力しました。" & vbCr & vbCr & dirPath, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Try

            Me.Close()

        Catch ex As Exception
            Exception_Shori(ex)
        End Try

    End Sub

End Class
