Imports System.Data.SQLite
Imports System.IO

''' <summary>
''' The local SQLite database (one file under MyDocuments\BlueDolphin2\DataBase) that holds the
''' race programme, the fan book, the results and the bets.
''' </summary>
Module DBManager

    ''' <summary>
    ''' The file extension of the database file built by DataBaseFile.
    ''' </summary>
    Public Const DATABASE_EXTENSION As String = "db"

    Public ReadOnly Property DataBasePath As String
        Get
            ' Both DataBaseFile and CheckCreateTable use this folder, and CheckCreateTable creates
            ' it.
            Return Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, APP_NAME, "DataBase")
        End Get
    End Property

    Private ReadOnly Property DataBaseFile As String
        Get
            ' The file is APP_NAME plus ".db" inside DataBasePath.
            Return Path.Combine(DataBasePath, APP_NAME & "." & DATABASE_EXTENSION)
        End Get
    End Property

    ''' <summary>An open connection to the database file; the caller disposes it.</summary>
    Public Function GetConnectDB() As SQLiteConnection
        ' Commands on this connection default to a 30-second timeout.
        Dim cn As New SQLiteConnection("Data Source=" & DataBaseFile & ";Default Timeout=30")
        ' The connection is returned already open, and each call makes a new one, so callers
        ' dispose it with Using.
        cn.Open()
        Return cn
    End Function

    ''' <summary>Creates the folder and every table that is missing.</summary>
    Public Sub CheckCreateTable()
        ' Must come first, because SQLite can create a missing file but not a missing folder; an
        ' existing folder is left as it is.
        Directory.CreateDirectory(DataBasePath)
        ' With IF NOT EXISTS, repeated calls leave existing tables and their rows untouched, and a
        ' table whose columns differ is not altered. RaceKekka and TohyoRireki have no primary
        ' key, so they accept duplicate rows.
        Dim ddl() As String = {
            "CREATE TABLE IF NOT EXISTS KaisaiInfo (kaisaibi TEXT, kaijyoNo TEXT, grade TEXT, nichime TEXT, saishubiFlg TEXT, title TEXT, PRIMARY KEY (kaisaibi, kaijyoNo))",
            "CREATE TABLE IF NOT EXISTS RaceInfo (kaisaibi TEXT, kaijyoNo TEXT, raceNo INTEGER, raceName TEXT, denwaShimekiri TEXT, shinnyuHoho TEXT, PRIMARY KEY (kaisaibi, kaijyoNo, raceNo))",
            "CREATE TABLE IF NOT EXISTS ShussoHyo (kaisaibi TEXT, kaijyoNo TEXT, raceNo INTEGER, teiban INTEGER, torokuBango TEXT, senshuMei TEXT, kyubetsu TEXT, nenrei TEXT, taijyu TEXT, shusshin TEXT, " &
                "zenkokuShoritsu REAL, zenkoku2ritsu REAL, tochiShoritsu REAL, tochi2ritsu REAL, motorbango TEXT, motor2ritsu REAL, boatbango TEXT, boat2ritsu REAL, " &
                "konsetsu11 TEXT, konsetsu12 TEXT, konsetsu21 TEXT, konsetsu22 TEXT, konsetsu31 TEXT, konsetsu32 TEXT, konsetsu41 TEXT, konsetsu42 TEXT, konsetsu51 TEXT, konsetsu52 TEXT, konsetsu61 TEXT, konsetsu62 TEXT, hayami TEXT, " &
                "PRIMARY KEY (kaisaibi, kaijyoNo, raceNo, teiban))",
            "CREATE TABLE IF NOT EXISTS FanTecho (torokuBango TEXT, kikan TEXT, naiyo TEXT, PRIMARY KEY (torokuBango, kikan))",
            "CREATE TABLE IF NOT EXISTS RaceKekka (kaisaibi TEXT, kaijyoNo TEXT, raceNo INTEGER, kenshu TEXT, kumiban TEXT, haraimodoshi INTEGER)",
            "CREATE TABLE IF NOT EXISTS TohyoRireki (kaisaibi TEXT, kaijyoNo TEXT, raceNo INTEGER, autoMode TEXT, kenshu TEXT, kumiban TEXT, kingaku INTEGER, tohyoNichiji TEXT)"}
        ' All statements run on one connection, and each is committed on its own.
        Using cn As SQLiteConnection = GetConnectDB()
            For Each sql As String In ddl
                Using cmd As New SQLiteCommand(sql, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

End Module
