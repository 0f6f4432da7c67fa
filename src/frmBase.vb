' Importing a class rather than a namespace brings its shared members into scope, so they can be
' named without the DataFormats prefix anywhere in this file.
Imports System.Windows.Forms.DataFormats
Imports System.Drawing.Printing
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws, so window resources are released in either case.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing is True), not
            ' during finalization. The null check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class receives the same disposing flag, so it can tell explicit disposal
            ' apart from finalization.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents on these fields lets Handles clauses bind handlers to them. Assigning a new
    ''' object to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents StandardPrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorrectPrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorrectMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExercisesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorrectAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssistantMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HighLevelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MidLebelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorrectionLevelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RealTimeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PackageMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoCorrectMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LowLevelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoAssistMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileDeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlayChordMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewOnePartMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SopranoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TenorMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BassMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetExercisesFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonitorMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonitorToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents KeepPitchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepPitchToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RestMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeToRestCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestCopyRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestChangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LocalKeyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch controls
    ''' directly without marshalling.
    ''' </summary>
    Friend WithEvents TimerStart As System.Windows.Forms.Timer

    ''' <summary>
    ''' These strings have no initializer, so they hold Nothing until some code assigns them.
    ''' Callers must not assume they contain an empty string.
    ''' </summary>
    Private SourceFol As String
    Private DestinationFol As String
    Private SplashMessage As String

    ''' <summary>
    ''' Booleans declared without a value start as False, so both flags read False until code
    ''' elsewhere in the class sets them.
    ''' </summary>
    Private RunWork As Boolean
    Private WorkerFinish As Boolean
    Private HelpFile As String

    ''' <summary>
    ''' These integers start at 0 until assigned, so any code that divides by them or sizes a
    ''' drawing from them needs them set first.
    ''' </summary>
    Private IndicatorWidth As Integer
    Private IndicatorHeight As Integer

End Class
