' Holds one racer's row of entry-sheet data for MainForm. Most fields are kept as display strings,
' while noryokuChiA and noryokuChiB are Decimal and the fields ending in Jyuni are Integer.
Option Explicit On
Option Strict On

Imports System.Data.SQLite
Imports BoatRaceCom

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Private Structure ShussoHyoInfoStruct
        Dim torokuBango As String
        Dim chumoku As String
        Dim senshuMei As String
        Dim kyubetsu As String
        Dim sex As String
        Dim nenrei As String
        Dim taijyu As String
        Dim shusshin As String
        Dim yoseiki As String
        Dim zenkokuKibShoRitsu As String
        Dim zenkokuShoritsu As String
        Dim zenkoku2ritsu As String
        Dim tochiShoritsu As String
        Dim tochi2ritsu As String
        Dim motorbango As String
        Dim motor2ritsu As String
        Dim boatbango As String
        Dim boat2ritsu As String
        Dim noryokuShisu As String
        Dim starttiming As String
        ''' <summary>
        ''' Twelve string fields follow the pattern konSetsu plus a digit from 1 to 6 and then 1 or
        ''' 2, giving two values for each of six slots.
        ''' </summary>
        Dim konSetsu11 As String
        Dim konSetsu12 As String
        Dim konSetsu21 As String
        Dim konSetsu22 As String
        Dim konSetsu31 As String
        Dim konSetsu32 As String
        Dim konSetsu41 As String
        Dim konSetsu42 As String
        Dim konSetsu51 As String
        Dim konSetsu52 As String
        Dim konSetsu61 As String
        Dim konSetsu62 As String
        Dim hayami As String
        Dim noryokuChiA As Decimal
        ''' <summary>
        ''' These Integer fields sit alongside the string and Decimal values whose names they share.
        ''' </summary>
        Dim kinkyoZenkokuShoritsuJyuni As Integer
        Dim kibetsuZenkokuShoritsuJyuni As Integer
        Dim noryokuShisuJyuni As Integer
        Dim noryokuChiAJyuni As Integer
        Dim starttimingJyuni As Integer
        Dim noryokuChiB As Decimal
        Dim noryokuChiBJyuni As Integer
        Dim motor2ritsuJyuni As Integer
        Dim boat2ritsuJyuni As Integer
    End Structure

End Class
