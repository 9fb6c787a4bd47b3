' Declares the form's toolbar buttons, command buttons, label and context menu as WithEvents
' fields, so handler methods can bind to them with Handles clauses. It releases the designer's
' component container when the form is disposed. It also holds the state for the race grid:
' RaceCell arrays, a RaceListGrid, one Label, LinkLabel and CheckBox, a TextureBrush and the last
' pressed RaceCell. Date strings and a RaceInfoStruct array round out that state. Option Strict
' Off lets this class use implicit narrowing conversions and late binding.
Option Explicit On
Option Strict Off

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are disposed only on the Dispose(True) path; on the finalizer path
        ' other managed objects may already be finalized, so only base cleanup runs.
        If Disposing Then
            ' The container stays Nothing when no component was added to it, and this check avoids
            ' a NullReferenceException in that case.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths, so the Form base always releases its window handle and child
        ' controls.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach with a Handles clause, and reassigning the field moves those
    ''' handlers to the new control.
    ''' </summary>
    Friend WithEvents ToolStripButtonAutoStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator106 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonOfficialHp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonNyukinYoyaku As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonNyuShukkinZandaka As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator107 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator108 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonShushi As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonMessage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator109 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator104 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonTokusenMessage1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonTokusenMessage2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdOsusumeCheckON As System.Windows.Forms.Button
    Friend WithEvents cmdAutoSet As System.Windows.Forms.Button
    Friend WithEvents cmdMailSet As System.Windows.Forms.Button
    Friend WithEvents lblAutoSetMsg As System.Windows.Forms.Label
    Friend WithEvents ToolStripButtonDataExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator105 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonDataImport As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Windows sends WM_POWERBROADCAST with wParam PBT_APMQUERYSUSPEND to ask whether the system
    ''' may suspend, and a window procedure that returns BROADCAST_QUERY_DENY refuses.
    ''' </summary>
    Private Const WM_POWERBROADCAST As Integer = &H218
    Private Const PBT_APMQUERYSUSPEND As Integer = &H0
    Private Const BROADCAST_QUERY_DENY As Integer = &H424D5144 ' "BMQD"

    Private lblInfo1() As RaceCell
    Private lblInfo2() As RaceCell
    Private chkKaijyo() As RaceCell

    Private lblRace(,) As RaceCell
    Private chkRace(,) As RaceCell

    Private raceGrid As RaceListGrid

    Private raceCaptionPainter As Label
    Private raceLinkPainter As LinkLabel
    Private raceCheckPainter As CheckBox

    ''' <summary>
    ''' TextureBrush wraps a GDI+ handle, so it needs Dispose when it is replaced or when the form
    ''' closes.
    ''' </summary>
    Private raceGridBackdrop As TextureBrush

    Private pressedRaceCell As RaceCell

    Private _Kaisaibi As String
    Private _KaisaibiF As String
    Private _KaisaibiT As String

    Private _Kikan As String
    Private _MaxYoseiki As Integer

    ''' <summary>
    ''' Stays Nothing until it is sized with ReDim or assigned, so calling UBound on it before then
    ''' throws.
    ''' </summary>
    Private BangumiInfo() As RaceInfoStruct

End Class
