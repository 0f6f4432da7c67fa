Partial Class frmBase
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。 
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBase))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.FreezToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InitEditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuPageSetUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.StandardPrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorrectPrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItemExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExeEditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExeEditToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SharpUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlatDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeepPitchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteNoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TieTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BassBToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenorTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AltoAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SopranoSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.FixedLengthFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeyboardKToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonitorMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlayPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlayTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PauseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetExercisesFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.CorrectMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorrectAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.AssistantMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HighLevelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MidLebelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LowLevelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoAssistMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorrectionLevelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RealTimeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PackageMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoCorrectMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExercisesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileDeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlayChordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewOnePartMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SopranoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AltoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenorMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BassMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeToRestCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestChangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestCopyRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NaviToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NaviToolStripSeparatorMenu = New System.Windows.Forms.ToolStripSeparator()
        Me.ContentsCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddLicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocalKeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.WebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeskTopHarmonySiteDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HarmonySiteHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTitle = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblLink = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PrgBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.NaviToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripbtnNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonOpen = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripbtnCorrect = New System.Windows.Forms.ToolStripButton()
        Me.TieToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FlatToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SharpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.KeepPitchToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnPlayTop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnPlay = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnPause = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBtnStop = New System.Windows.Forms.ToolStripButton()
        Me.BassToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TenorToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.AltoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SopranoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.KeyStartToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.NaviToolStripBtn = New System.Windows.Forms.ToolStripButton()
        Me.HowToToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.HowToToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.FreezeToolStripBtn = New System.Windows.Forms.ToolStripButton()
        Me.CompleteToolStripBtn = New System.Windows.Forms.ToolStripButton()
        Me.EditNewToolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MonitorToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TimerStart = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.PlayPToolStripMenuItem, Me.ToolTToolStripMenuItem, Me.HelpHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1276, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemNew, Me.ToolStripMenuItemOpen, Me.ToolStripSeparator2, Me.ToolStripMenuItemSave, Me.ToolStripMenuItemSaveAs, Me.ToolStripSeparator14, Me.FreezToolStripMenuItem, Me.InitEditToolStripMenuItem, Me.CompleteToolStripMenuItem, Me.NewToolStripSeparator, Me.ToolStripMenuPageSetUp, Me.ToolStripMenuItemPrint, Me.ToolStripSeparator3, Me.ToolStripMenuItemExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(51, 20)
        Me.FileToolStripMenuItem.Text = "File(&F)"
        '
        'ToolStripMenuItemNew
        '
        Me.ToolStripMenuItemNew.Name = "ToolStripMenuItemNew"
        Me.ToolStripMenuItemNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemNew.Size = New System.Drawing.Size(171, 22)
        Me.ToolStripMenuItemNew.Text = "New(&N)..."
        Me.ToolStripMenuItemNew.Visible = False
        '
        'ToolStripMenuItemOpen
        '
        Me.ToolStripMenuItemOpen.Name = "ToolStripMenuItemOpen"
        Me.ToolStripMenuItemOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemOpen.Size = New System.Drawing.Size(171, 22)
        Me.ToolStripMenuItemOpen.Text = "Open(&O)..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(168, 6)
        '
        'ToolStripMenuItemSave
        '
        Me.ToolStripMenuItemSave.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReplaceRToolStripMenuItem, Me.AddAToolStripMenuItem})
        Me.ToolStripMenuItemSave.Enabled = False
        Me.ToolStripMenuItemSave.Name = "ToolStripMenuItemSave"
        Me.ToolStripMenuItemSave.Size = New System.Drawing.Size(171, 22)
        Me.ToolStripMenuItemSave.Text = "Save(&S)"
        '
        'ReplaceRToolStripMenuItem
        '
        Me.ReplaceRToolStripMenuItem.Name = "ReplaceRToolStripMenuItem"
        Me.ReplaceRToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.ReplaceRToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ReplaceRToolStripMenuItem.Text = "Replace(&R)"
        '
        'AddAToolStripMenuItem
        '
        Me.AddAToolStripMenuItem.Name = "AddAToolStripMenuItem"
        Me.AddAToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.AddAToolStripMenuItem.Text = "Add(&A)"
        '
        'ToolStripMenuItemSaveAs
        '
        Me.ToolStripMenuItemSaveAs.Enabled = False
        Me.ToolStripMenuItemSaveAs.Name = "ToolStripMenuItemSaveAs"
        Me.ToolStripMenuItemSaveAs.Size = New System.Drawing.Size(171, 22)
        Me.ToolStripMenuItemSaveAs.Text = "Save As(&A)..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(168, 6)
        '
        'FreezToolStripMenuItem
        '
        Me.FreezToolStripMenuItem.CheckOnClick = True
        Me.FreezToolStripMenuItem.Name = "FreezToolStripMenuItem"
        Me.FreezToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.FreezToolStripMenuItem.Text = "Freeze Notes (&F)"
        Me.FreezToolStripMenuItem.Visible = False
        '
        'InitEditToolStripMenuItem
        '
        Me.InitEditToolStripMenuItem.Name = "InitEditToolStripMenuItem"
        Me.InitEditToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.InitEditToolStripMenuItem.Text = "Initial Edit(&I)"
        Me.InitEditToolStripMenuItem.Visible = False
        '
        'CompleteToolStripMenuItem
        '
        Me.CompleteToolStripMenuItem.Name = "CompleteToolStripMenuItem"
        Me.CompleteToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.CompleteToolStripMenuItem.Text = "Save As and Go(&G)"
        Me.CompleteToolStripMenuItem.Visible = False
        '
        'NewToolStripSeparator
        '
        Me.NewToolStripSeparator.Name = "NewToolStripSeparator"
        Me.NewToolStripSeparator.Size = New System.Drawing.Size(168, 6)
        Me.NewToolStripSeparator.Visible = False
        '
        'ToolStripMenuPageSetUp
        '
        Me.ToolStripMenuPageSetUp.Enabled = False
        Me.ToolStripMenuPageSetUp.Name = "ToolStripMenuPageSetUp"
        Me.ToolStripMenuPageSetUp.Size = New System.Drawing.Size(171, 22)
        Me.ToolStripMenuPageSetUp.Text = "Page Set Up(&U)..."
        '
        'ToolStripMenuItemPrint
        '
        Me.ToolStripMenuItemPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StandardPrintToolStripMenuItem, Me.CorrectPrintToolStripMenuItem})
        Me.ToolStripMenuItemPrint.Enabled = False
        Me.ToolStripMenuItemPrint.Name = "ToolStripMenuItemPrint"
        Me.ToolStripMenuItemPrint.Size = New System.Drawing.Size(171, 22)
        Me.ToolStripMenuItemPrint.Text = "Print(&P)"
        '
        'StandardPrintToolStripMenuItem
        '
        Me.StandardPrintToolStripMenuItem.Name = "StandardPrintToolStripMenuItem"
        Me.StandardPrintToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.StandardPrintToolStripMenuItem.Text = "Standard(&S)"
        '
        'CorrectPrintToolStripMenuItem
        '
        Me.CorrectPrintToolStripMenuItem.Name = "CorrectPrintToolStripMenuItem"
        Me.CorrectPrintToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.CorrectPrintToolStripMenuItem.Text = "Correct(&C)"
        Me.CorrectPrintToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(168, 6)
        '
        'ToolStripMenuItemExit
        '
        Me.ToolStripMenuItemExit.Name = "ToolStripMenuItemExit"
        Me.ToolStripMenuItemExit.Size = New System.Drawing.Size(171, 22)
        Me.ToolStripMenuItemExit.Text = "Exit(&X)"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExeEditToolStripMenuItem, Me.ExeEditToolStripSeparator, Me.SharpUToolStripMenuItem, Me.FlatDToolStripMenuItem, Me.KeepPitchToolStripMenuItem, Me.ToolStripSeparator13, Me.DeleteNoteToolStripMenuItem, Me.TieTToolStripMenuItem, Me.ToolStripSeparator11, Me.SelectSToolStripMenuItem, Me.ToolStripSeparator12, Me.FixedLengthFToolStripMenuItem, Me.KeyboardKToolStripMenuItem, Me.MonitorMToolStripMenuItem})
        Me.EditToolStripMenuItem.Enabled = False
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.EditToolStripMenuItem.Text = "Edit(&E)"
        '
        'ExeEditToolStripMenuItem
        '
        Me.ExeEditToolStripMenuItem.Name = "ExeEditToolStripMenuItem"
        Me.ExeEditToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ExeEditToolStripMenuItem.Text = "Edit Exercises(&E)..."
        Me.ExeEditToolStripMenuItem.Visible = False
        '
        'ExeEditToolStripSeparator
        '
        Me.ExeEditToolStripSeparator.Name = "ExeEditToolStripSeparator"
        Me.ExeEditToolStripSeparator.Size = New System.Drawing.Size(187, 6)
        Me.ExeEditToolStripSeparator.Visible = False
        '
        'SharpUToolStripMenuItem
        '
        Me.SharpUToolStripMenuItem.Name = "SharpUToolStripMenuItem"
        Me.SharpUToolStripMenuItem.ShortcutKeyDisplayString = "V"
        Me.SharpUToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.SharpUToolStripMenuItem.Text = "Half Pitch Up(&U)"
        '
        'FlatDToolStripMenuItem
        '
        Me.FlatDToolStripMenuItem.Name = "FlatDToolStripMenuItem"
        Me.FlatDToolStripMenuItem.ShortcutKeyDisplayString = "B"
        Me.FlatDToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.FlatDToolStripMenuItem.Text = "Half Pitch Down(&D)"
        '
        'KeepPitchToolStripMenuItem
        '
        Me.KeepPitchToolStripMenuItem.Name = "KeepPitchToolStripMenuItem"
        Me.KeepPitchToolStripMenuItem.ShortcutKeyDisplayString = "N"
        Me.KeepPitchToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.KeepPitchToolStripMenuItem.Text = "KeepPitch"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(187, 6)
        '
        'DeleteNoteToolStripMenuItem
        '
        Me.DeleteNoteToolStripMenuItem.Name = "DeleteNoteToolStripMenuItem"
        Me.DeleteNoteToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.DeleteNoteToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.DeleteNoteToolStripMenuItem.Text = "Delete Note(&X)"
        '
        'TieTToolStripMenuItem
        '
        Me.TieTToolStripMenuItem.Name = "TieTToolStripMenuItem"
        Me.TieTToolStripMenuItem.ShortcutKeyDisplayString = "T"
        Me.TieTToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.TieTToolStripMenuItem.Text = "Tie(&T)"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(187, 6)
        '
        'SelectSToolStripMenuItem
        '
        Me.SelectSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BassBToolStripMenuItem, Me.TenorTToolStripMenuItem, Me.AltoAToolStripMenuItem, Me.SopranoSToolStripMenuItem})
        Me.SelectSToolStripMenuItem.Name = "SelectSToolStripMenuItem"
        Me.SelectSToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.SelectSToolStripMenuItem.Text = "Select(&S)"
        '
        'BassBToolStripMenuItem
        '
        Me.BassBToolStripMenuItem.Name = "BassBToolStripMenuItem"
        Me.BassBToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.BassBToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.BassBToolStripMenuItem.Text = "Bass(&B)"
        '
        'TenorTToolStripMenuItem
        '
        Me.TenorTToolStripMenuItem.Name = "TenorTToolStripMenuItem"
        Me.TenorTToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.TenorTToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.TenorTToolStripMenuItem.Text = "Tenor(&T)"
        '
        'AltoAToolStripMenuItem
        '
        Me.AltoAToolStripMenuItem.Name = "AltoAToolStripMenuItem"
        Me.AltoAToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.AltoAToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.AltoAToolStripMenuItem.Text = "Alto(&A)"
        '
        'SopranoSToolStripMenuItem
        '
        Me.SopranoSToolStripMenuItem.Name = "SopranoSToolStripMenuItem"
        Me.SopranoSToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.SopranoSToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SopranoSToolStripMenuItem.Text = "Soprano(&S)"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(187, 6)
        '
        'FixedLengthFToolStripMenuItem
        '
        Me.FixedLengthFToolStripMenuItem.Checked = True
        Me.FixedLengthFToolStripMenuItem.CheckOnClick = True
        Me.FixedLengthFToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FixedLengthFToolStripMenuItem.Name = "FixedLengthFToolStripMenuItem"
        Me.FixedLengthFToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.FixedLengthFToolStripMenuItem.Text = "Fixed Length(&L)"
        '
        'KeyboardKToolStripMenuItem
        '
        Me.KeyboardKToolStripMenuItem.CheckOnClick = True
        Me.KeyboardKToolStripMenuItem.Name = "KeyboardKToolStripMenuItem"
        Me.KeyboardKToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.KeyboardKToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.KeyboardKToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.KeyboardKToolStripMenuItem.Text = "Keyboard(&K)"
        '
        'MonitorMToolStripMenuItem
        '
        Me.MonitorMToolStripMenuItem.CheckOnClick = True
        Me.MonitorMToolStripMenuItem.Name = "MonitorMToolStripMenuItem"
        Me.MonitorMToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.MonitorMToolStripMenuItem.Text = "Monitor(&M)"
        '
        'PlayPToolStripMenuItem
        '
        Me.PlayPToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlayTopToolStripMenuItem, Me.PlayToolStripMenuItem, Me.PauseToolStripMenuItem, Me.StopToolStripMenuItem})
        Me.PlayPToolStripMenuItem.Enabled = False
        Me.PlayPToolStripMenuItem.Name = "PlayPToolStripMenuItem"
        Me.PlayPToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.PlayPToolStripMenuItem.Text = "Play(&P)"
        '
        'PlayTopToolStripMenuItem
        '
        Me.PlayTopToolStripMenuItem.Name = "PlayTopToolStripMenuItem"
        Me.PlayTopToolStripMenuItem.ShortcutKeyDisplayString = "F1"
        Me.PlayTopToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.PlayTopToolStripMenuItem.Text = "PlayFromTop(&T)"
        '
        'PlayToolStripMenuItem
        '
        Me.PlayToolStripMenuItem.Name = "PlayToolStripMenuItem"
        Me.PlayToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.PlayToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.PlayToolStripMenuItem.Text = "Play(&P)"
        '
        'PauseToolStripMenuItem
        '
        Me.PauseToolStripMenuItem.Name = "PauseToolStripMenuItem"
        Me.PauseToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.PauseToolStripMenuItem.Text = "Pause(&A)"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.StopToolStripMenuItem.Text = "Stop(&S)"
        '
        'ToolTToolStripMenuItem
        '
        Me.ToolTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetExercisesFolderMenuItem, Me.ToolStripSeparator10, Me.CorrectMenuItem, Me.ExercisesMenuItem, Me.ChordMenuItem, Me.RestMenuItem, Me.ToolStripSeparator19, Me.OptionOToolStripMenuItem})
        Me.ToolTToolStripMenuItem.Name = "ToolTToolStripMenuItem"
        Me.ToolTToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.ToolTToolStripMenuItem.Text = "Tool(&T)"
        '
        'SetExercisesFolderMenuItem
        '
        Me.SetExercisesFolderMenuItem.Name = "SetExercisesFolderMenuItem"
        Me.SetExercisesFolderMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.SetExercisesFolderMenuItem.Text = "Set Exercises Folder(&S)"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(187, 6)
        '
        'CorrectMenuItem
        '
        Me.CorrectMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CorrectAllMenuItem, Me.ToolStripSeparator20, Me.AssistantMenuItem, Me.CorrectionLevelMenuItem})
        Me.CorrectMenuItem.Enabled = False
        Me.CorrectMenuItem.Name = "CorrectMenuItem"
        Me.CorrectMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.CorrectMenuItem.Text = "Correct(&R)"
        '
        'CorrectAllMenuItem
        '
        Me.CorrectAllMenuItem.Name = "CorrectAllMenuItem"
        Me.CorrectAllMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.CorrectAllMenuItem.Text = "Correct All(&C)"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(170, 6)
        '
        'AssistantMenuItem
        '
        Me.AssistantMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HighLevelMenuItem, Me.MidLebelMenuItem, Me.LowLevelMenuItem, Me.NoAssistMenuItem})
        Me.AssistantMenuItem.Name = "AssistantMenuItem"
        Me.AssistantMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.AssistantMenuItem.Text = "Assistant(&A)"
        '
        'HighLevelMenuItem
        '
        Me.HighLevelMenuItem.Name = "HighLevelMenuItem"
        Me.HighLevelMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.HighLevelMenuItem.Text = "High Level(&H)"
        '
        'MidLebelMenuItem
        '
        Me.MidLebelMenuItem.Name = "MidLebelMenuItem"
        Me.MidLebelMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.MidLebelMenuItem.Text = "Mid Level(&M)"
        '
        'LowLevelMenuItem
        '
        Me.LowLevelMenuItem.Name = "LowLevelMenuItem"
        Me.LowLevelMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.LowLevelMenuItem.Text = "Low Level(&L)"
        '
        'NoAssistMenuItem
        '
        Me.NoAssistMenuItem.Name = "NoAssistMenuItem"
        Me.NoAssistMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.NoAssistMenuItem.Text = "No Assist(&N)"
        '
        'CorrectionLevelMenuItem
        '
        Me.CorrectionLevelMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RealTimeMenuItem, Me.PackageMenuItem, Me.NoCorrectMenuItem})
        Me.CorrectionLevelMenuItem.Name = "CorrectionLevelMenuItem"
        Me.CorrectionLevelMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.CorrectionLevelMenuItem.Text = "Correction Level(&L)"
        '
        'RealTimeMenuItem
        '
        Me.RealTimeMenuItem.Name = "RealTimeMenuItem"
        Me.RealTimeMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.RealTimeMenuItem.Text = "Real Time(&R)"
        '
        'PackageMenuItem
        '
        Me.PackageMenuItem.Name = "PackageMenuItem"
        Me.PackageMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.PackageMenuItem.Text = "Package(&P)"
        '
        'NoCorrectMenuItem
        '
        Me.NoCorrectMenuItem.Name = "NoCorrectMenuItem"
        Me.NoCorrectMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.NoCorrectMenuItem.Text = "No Correction(&N)"
        '
        'ExercisesMenuItem
        '
        Me.ExercisesMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshFolderMenuItem, Me.FileDeleteMenuItem})
        Me.ExercisesMenuItem.Enabled = False
        Me.ExercisesMenuItem.Name = "ExercisesMenuItem"
        Me.ExercisesMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ExercisesMenuItem.Text = "Exercises(&E)"
        '
        'RefreshFolderMenuItem
        '
        Me.RefreshFolderMenuItem.Name = "RefreshFolderMenuItem"
        Me.RefreshFolderMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.RefreshFolderMenuItem.Text = "Refresh Folder(&R)"
        '
        'FileDeleteMenuItem
        '
        Me.FileDeleteMenuItem.Name = "FileDeleteMenuItem"
        Me.FileDeleteMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.FileDeleteMenuItem.Text = "File Delete(&D)"
        '
        'ChordMenuItem
        '
        Me.ChordMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlayChordMenuItem, Me.ViewOnePartMenuItem})
        Me.ChordMenuItem.Enabled = False
        Me.ChordMenuItem.Name = "ChordMenuItem"
        Me.ChordMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ChordMenuItem.Text = "Chord(&C)"
        '
        'PlayChordMenuItem
        '
        Me.PlayChordMenuItem.Name = "PlayChordMenuItem"
        Me.PlayChordMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.PlayChordMenuItem.Text = "Play(&P)"
        '
        'ViewOnePartMenuItem
        '
        Me.ViewOnePartMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SopranoMenuItem, Me.AltoMenuItem, Me.TenorMenuItem, Me.BassMenuItem})
        Me.ViewOnePartMenuItem.Name = "ViewOnePartMenuItem"
        Me.ViewOnePartMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ViewOnePartMenuItem.Text = "View One Part(&V)"
        '
        'SopranoMenuItem
        '
        Me.SopranoMenuItem.Name = "SopranoMenuItem"
        Me.SopranoMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.SopranoMenuItem.Text = "Soprano(&S)"
        '
        'AltoMenuItem
        '
        Me.AltoMenuItem.Name = "AltoMenuItem"
        Me.AltoMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.AltoMenuItem.Text = "Alto(&A)"
        '
        'TenorMenuItem
        '
        Me.TenorMenuItem.Name = "TenorMenuItem"
        Me.TenorMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.TenorMenuItem.Text = "Tenor(&T)"
        '
        'BassMenuItem
        '
        Me.BassMenuItem.Name = "BassMenuItem"
        Me.BassMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.BassMenuItem.Text = "Bass(&B)"
        '
        'RestMenuItem
        '
        Me.RestMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangeToRestCToolStripMenuItem, Me.RestChangeToolStripMenuItem, Me.RestCopyRToolStripMenuItem})
        Me.RestMenuItem.Enabled = False
        Me.RestMenuItem.Name = "RestMenuItem"
        Me.RestMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.RestMenuItem.Text = "Rest(&T)"
        '
        'ChangeToRestCToolStripMenuItem
        '
        Me.ChangeToRestCToolStripMenuItem.Name = "ChangeToRestCToolStripMenuItem"
        Me.ChangeToRestCToolStripMenuItem.ShortcutKeyDisplayString = "Shift+BS"
        Me.ChangeToRestCToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ChangeToRestCToolStripMenuItem.Text = "ChangeToRest(&C)"
        '
        'RestChangeToolStripMenuItem
        '
        Me.RestChangeToolStripMenuItem.Name = "RestChangeToolStripMenuItem"
        Me.RestChangeToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.RestChangeToolStripMenuItem.Text = "Rest Change(&T)"
        '
        'RestCopyRToolStripMenuItem
        '
        Me.RestCopyRToolStripMenuItem.Name = "RestCopyRToolStripMenuItem"
        Me.RestCopyRToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.RestCopyRToolStripMenuItem.Text = "Rest Copy(&R)"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(187, 6)
        '
        'OptionOToolStripMenuItem
        '
        Me.OptionOToolStripMenuItem.Name = "OptionOToolStripMenuItem"
        Me.OptionOToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.OptionOToolStripMenuItem.Text = "Option(&O)..."
        '
        'HelpHToolStripMenuItem
        '
        Me.HelpHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NaviToolStripMenuItem, Me.NaviToolStripSeparatorMenu, Me.ContentsCToolStripMenuItem, Me.IndexIToolStripMenuItem, Me.ToolStripSeparator16, Me.AddLicenseToolStripMenuItem, Me.RemoveLicenseToolStripMenuItem, Me.LocalKeyToolStripMenuItem, Me.ToolStripSeparator15, Me.WebToolStripMenuItem, Me.AboutAToolStripMenuItem})
        Me.HelpHToolStripMenuItem.Name = "HelpHToolStripMenuItem"
        Me.HelpHToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.HelpHToolStripMenuItem.Text = "Help(&H)"
        '
        'NaviToolStripMenuItem
        '
        Me.NaviToolStripMenuItem.Image = My.Resources.Resources.dth_navi
        Me.NaviToolStripMenuItem.Name = "NaviToolStripMenuItem"
        Me.NaviToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.NaviToolStripMenuItem.Text = "Quick Menu(&Q)..."
        Me.NaviToolStripMenuItem.Visible = False
        '
        'NaviToolStripSeparatorMenu
        '
        Me.NaviToolStripSeparatorMenu.Name = "NaviToolStripSeparatorMenu"
        Me.NaviToolStripSeparatorMenu.Size = New System.Drawing.Size(179, 6)
        Me.NaviToolStripSeparatorMenu.Visible = False
        '
        'ContentsCToolStripMenuItem
        '
        Me.ContentsCToolStripMenuItem.Name = "ContentsCToolStripMenuItem"
        Me.ContentsCToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ContentsCToolStripMenuItem.Text = "Contents(&C)..."
        '
        'IndexIToolStripMenuItem
        '
        Me.IndexIToolStripMenuItem.Name = "IndexIToolStripMenuItem"
        Me.IndexIToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.IndexIToolStripMenuItem.Text = "Index(&I)..."
        Me.IndexIToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(179, 6)
        '
        'AddLicenseToolStripMenuItem
        '
        Me.AddLicenseToolStripMenuItem.Name = "AddLicenseToolStripMenuItem"
        Me.AddLicenseToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.AddLicenseToolStripMenuItem.Text = "Add License(&L)..."
        '
        'RemoveLicenseToolStripMenuItem
        '
        Me.RemoveLicenseToolStripMenuItem.Name = "RemoveLicenseToolStripMenuItem"
        Me.RemoveLicenseToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.RemoveLicenseToolStripMenuItem.Text = "Remove License(&R)..."
        '
        'LocalKeyToolStripMenuItem
        '
        Me.LocalKeyToolStripMenuItem.Name = "LocalKeyToolStripMenuItem"
        Me.LocalKeyToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.LocalKeyToolStripMenuItem.Text = "Entry Local Key (&E)..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(179, 6)
        '
        'WebToolStripMenuItem
        '
        Me.WebToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeskTopHarmonySiteDToolStripMenuItem, Me.HarmonySiteHToolStripMenuItem})
        Me.WebToolStripMenuItem.Name = "WebToolStripMenuItem"
        Me.WebToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.WebToolStripMenuItem.Text = "Web Page(&W)"
        '
        'DeskTopHarmonySiteDToolStripMenuItem
        '
        Me.DeskTopHarmonySiteDToolStripMenuItem.Name = "DeskTopHarmonySiteDToolStripMenuItem"
        Me.DeskTopHarmonySiteDToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DeskTopHarmonySiteDToolStripMenuItem.Text = "DeskTopHarmonySite(&D)"
        '
        'HarmonySiteHToolStripMenuItem
        '
        Me.HarmonySiteHToolStripMenuItem.Name = "HarmonySiteHToolStripMenuItem"
        Me.HarmonySiteHToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.HarmonySiteHToolStripMenuItem.Text = "HarmonySite(&H)"
        '
        'AboutAToolStripMenuItem
        '
        Me.AboutAToolStripMenuItem.Name = "AboutAToolStripMenuItem"
        Me.AboutAToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.AboutAToolStripMenuItem.Text = "About(&A)..."
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 61)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Size = New System.Drawing.Size(1276, 703)
        Me.SplitContainer1.SplitterDistance = 1035
        Me.SplitContainer1.TabIndex = 5
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer2.Size = New System.Drawing.Size(1035, 703)
        Me.SplitContainer2.SplitterDistance = 497
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.BackColor = System.Drawing.SystemColors.Control
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer3.Size = New System.Drawing.Size(1035, 497)
        Me.SplitContainer3.SplitterDistance = 191
        Me.SplitContainer3.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMessage, Me.lblTitle, Me.lblLink, Me.PrgBar})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 741)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1276, 23)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = False
        Me.lblMessage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(800, 18)
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = False
        Me.lblTitle.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblTitle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(240, 18)
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitle.ToolTipText = "Title"
        '
        'lblLink
        '
        Me.lblLink.IsLink = True
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(109, 18)
        Me.lblLink.Text = "Show the comment"
        Me.lblLink.Visible = False
        '
        'PrgBar
        '
        Me.PrgBar.AutoSize = False
        Me.PrgBar.Name = "PrgBar"
        Me.PrgBar.Size = New System.Drawing.Size(100, 17)
        Me.PrgBar.Step = 1
        Me.PrgBar.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 37)
        '
        'NaviToolStripSeparator
        '
        Me.NaviToolStripSeparator.BackColor = System.Drawing.SystemColors.Control
        Me.NaviToolStripSeparator.Name = "NaviToolStripSeparator"
        Me.NaviToolStripSeparator.Size = New System.Drawing.Size(6, 37)
        Me.NaviToolStripSeparator.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripbtnNew, Me.ToolStripButtonOpen, Me.SaveToolStripButton, Me.ToolStripSeparator5, Me.ToolStripButtonPrint, Me.ToolStripSeparator4, Me.ToolStripbtnCorrect, Me.ToolStripSeparator6, Me.TieToolStripButton, Me.FlatToolStripButton, Me.SharpToolStripButton, Me.KeepPitchToolStripButton, Me.ToolStripSeparator7, Me.ToolStripBtnPlayTop, Me.ToolStripBtnPlay, Me.ToolStripBtnPause, Me.ToolStripBtnStop, Me.ToolStripSeparator8, Me.BassToolStripButton, Me.TenorToolStripButton, Me.AltoToolStripButton, Me.SopranoToolStripButton, Me.ToolStripSeparator9, Me.KeyStartToolStripButton, Me.ToolStripSeparator17, Me.NaviToolStripBtn, Me.NaviToolStripSeparator, Me.HowToToolStripButton, Me.HowToToolStripSeparator, Me.FreezeToolStripBtn, Me.CompleteToolStripBtn, Me.EditNewToolStripSeparator, Me.MonitorToolStripButton, Me.ToolStripSeparator1})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1276, 37)
        Me.ToolStrip1.TabIndex = 3
        '
        'ToolStripbtnNew
        '
        Me.ToolStripbtnNew.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripbtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripbtnNew.Image = CType(resources.GetObject("ToolStripbtnNew.Image"), System.Drawing.Image)
        Me.ToolStripbtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripbtnNew.Name = "ToolStripbtnNew"
        Me.ToolStripbtnNew.Size = New System.Drawing.Size(28, 34)
        Me.ToolStripbtnNew.Text = "ToolStripButton1"
        Me.ToolStripbtnNew.ToolTipText = "New"
        Me.ToolStripbtnNew.Visible = False
        '
        'ToolStripButtonOpen
        '
        Me.ToolStripButtonOpen.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripButtonOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonOpen.Image = CType(resources.GetObject("ToolStripButtonOpen.Image"), System.Drawing.Image)
        Me.ToolStripButtonOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonOpen.Name = "ToolStripButtonOpen"
        Me.ToolStripButtonOpen.Size = New System.Drawing.Size(28, 34)
        Me.ToolStripButtonOpen.Text = "ToolStripButton1"
        Me.ToolStripButtonOpen.ToolTipText = "Open"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Enabled = False
        Me.SaveToolStripButton.Image = My.Resources.Resources.Save
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.SaveToolStripButton.Text = "ToolStripButton1"
        '
        'ToolStripButtonPrint
        '
        Me.ToolStripButtonPrint.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripButtonPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPrint.Enabled = False
        Me.ToolStripButtonPrint.Image = My.Resources.Resources.Print
        Me.ToolStripButtonPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPrint.Name = "ToolStripButtonPrint"
        Me.ToolStripButtonPrint.Size = New System.Drawing.Size(28, 34)
        Me.ToolStripButtonPrint.Text = "ToolStripButton1"
        Me.ToolStripButtonPrint.ToolTipText = "Print"
        '
        'ToolStripbtnCorrect
        '
        Me.ToolStripbtnCorrect.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripbtnCorrect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripbtnCorrect.Enabled = False
        Me.ToolStripbtnCorrect.Image = CType(resources.GetObject("ToolStripbtnCorrect.Image"), System.Drawing.Image)
        Me.ToolStripbtnCorrect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripbtnCorrect.Name = "ToolStripbtnCorrect"
        Me.ToolStripbtnCorrect.Size = New System.Drawing.Size(28, 34)
        Me.ToolStripbtnCorrect.Text = "ToolStripButton1"
        Me.ToolStripbtnCorrect.ToolTipText = "Correct"
        '
        'TieToolStripButton
        '
        Me.TieToolStripButton.BackColor = System.Drawing.SystemColors.Control
        Me.TieToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TieToolStripButton.Enabled = False
        Me.TieToolStripButton.Image = CType(resources.GetObject("TieToolStripButton.Image"), System.Drawing.Image)
        Me.TieToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TieToolStripButton.Name = "TieToolStripButton"
        Me.TieToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.TieToolStripButton.Text = "Tie"
        '
        'FlatToolStripButton
        '
        Me.FlatToolStripButton.BackColor = System.Drawing.SystemColors.Control
        Me.FlatToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FlatToolStripButton.Enabled = False
        Me.FlatToolStripButton.Image = CType(resources.GetObject("FlatToolStripButton.Image"), System.Drawing.Image)
        Me.FlatToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FlatToolStripButton.Name = "FlatToolStripButton"
        Me.FlatToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.FlatToolStripButton.Text = "Flt"
        Me.FlatToolStripButton.ToolTipText = "Half pitch down"
        '
        'SharpToolStripButton
        '
        Me.SharpToolStripButton.BackColor = System.Drawing.SystemColors.Control
        Me.SharpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SharpToolStripButton.Enabled = False
        Me.SharpToolStripButton.Image = CType(resources.GetObject("SharpToolStripButton.Image"), System.Drawing.Image)
        Me.SharpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SharpToolStripButton.Name = "SharpToolStripButton"
        Me.SharpToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.SharpToolStripButton.Text = "Shp"
        Me.SharpToolStripButton.ToolTipText = "Half pitch up"
        '
        'KeepPitchToolStripButton
        '
        Me.KeepPitchToolStripButton.BackColor = System.Drawing.SystemColors.Control
        Me.KeepPitchToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.KeepPitchToolStripButton.Enabled = False
        Me.KeepPitchToolStripButton.Image = CType(resources.GetObject("KeepPitchToolStripButton.Image"), System.Drawing.Image)
        Me.KeepPitchToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.KeepPitchToolStripButton.Name = "KeepPitchToolStripButton"
        Me.KeepPitchToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.KeepPitchToolStripButton.Text = "KeepPitch"
        '
        'ToolStripBtnPlayTop
        '
        Me.ToolStripBtnPlayTop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnPlayTop.Enabled = False
        Me.ToolStripBtnPlayTop.Image = CType(resources.GetObject("ToolStripBtnPlayTop.Image"), System.Drawing.Image)
        Me.ToolStripBtnPlayTop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnPlayTop.Name = "ToolStripBtnPlayTop"
        Me.ToolStripBtnPlayTop.Size = New System.Drawing.Size(28, 34)
        Me.ToolStripBtnPlayTop.Text = "ToolStripButton2"
        Me.ToolStripBtnPlayTop.ToolTipText = "Play from the top"
        '
        'ToolStripBtnPlay
        '
        Me.ToolStripBtnPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnPlay.Enabled = False
        Me.ToolStripBtnPlay.Image = CType(resources.GetObject("ToolStripBtnPlay.Image"), System.Drawing.Image)
        Me.ToolStripBtnPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnPlay.Name = "ToolStripBtnPlay"
        Me.ToolStripBtnPlay.Size = New System.Drawing.Size(28, 34)
        Me.ToolStripBtnPlay.Text = "ToolStripButton1"
        Me.ToolStripBtnPlay.ToolTipText = "Play"
        '
        'ToolStripBtnPause
        '
        Me.ToolStripBtnPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnPause.Enabled = False
        Me.ToolStripBtnPause.Image = CType(resources.GetObject("ToolStripBtnPause.Image"), System.Drawing.Image)
        Me.ToolStripBtnPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnPause.Name = "ToolStripBtnPause"
        Me.ToolStripBtnPause.Size = New System.Drawing.Size(28, 34)
        Me.ToolStripBtnPause.Text = "ToolStripButton1"
        Me.ToolStripBtnPause.ToolTipText = "Pause"
        '
        'ToolStripBtnStop
        '
        Me.ToolStripBtnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnStop.Enabled = False
        Me.ToolStripBtnStop.Image = CType(resources.GetObject("ToolStripBtnStop.Image"), System.Drawing.Image)
        Me.ToolStripBtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnStop.Name = "ToolStripBtnStop"
        Me.ToolStripBtnStop.Size = New System.Drawing.Size(28, 34)
        Me.ToolStripBtnStop.Text = "ToolStripButton2"
        Me.ToolStripBtnStop.ToolTipText = "Stop"
        '
        'BassToolStripButton
        '
        Me.BassToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BassToolStripButton.Enabled = False
        Me.BassToolStripButton.Image = CType(resources.GetObject("BassToolStripButton.Image"), System.Drawing.Image)
        Me.BassToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BassToolStripButton.Name = "BassToolStripButton"
        Me.BassToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.BassToolStripButton.Text = "Bas"
        Me.BassToolStripButton.ToolTipText = "Bass"
        '
        'TenorToolStripButton
        '
        Me.TenorToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TenorToolStripButton.Enabled = False
        Me.TenorToolStripButton.Image = CType(resources.GetObject("TenorToolStripButton.Image"), System.Drawing.Image)
        Me.TenorToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TenorToolStripButton.Name = "TenorToolStripButton"
        Me.TenorToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.TenorToolStripButton.Text = "Tnr"
        Me.TenorToolStripButton.ToolTipText = "Tenor"
        '
        'AltoToolStripButton
        '
        Me.AltoToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AltoToolStripButton.Enabled = False
        Me.AltoToolStripButton.Image = CType(resources.GetObject("AltoToolStripButton.Image"), System.Drawing.Image)
        Me.AltoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AltoToolStripButton.Name = "AltoToolStripButton"
        Me.AltoToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.AltoToolStripButton.Text = "Alt"
        Me.AltoToolStripButton.ToolTipText = "Alto"
        '
        'SopranoToolStripButton
        '
        Me.SopranoToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SopranoToolStripButton.Enabled = False
        Me.SopranoToolStripButton.Image = CType(resources.GetObject("SopranoToolStripButton.Image"), System.Drawing.Image)
        Me.SopranoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SopranoToolStripButton.Name = "SopranoToolStripButton"
        Me.SopranoToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.SopranoToolStripButton.Text = "Sop"
        Me.SopranoToolStripButton.ToolTipText = "Soprano"
        '
        'KeyStartToolStripButton
        '
        Me.KeyStartToolStripButton.CheckOnClick = True
        Me.KeyStartToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.KeyStartToolStripButton.Enabled = False
        Me.KeyStartToolStripButton.Image = CType(resources.GetObject("KeyStartToolStripButton.Image"), System.Drawing.Image)
        Me.KeyStartToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.KeyStartToolStripButton.Name = "KeyStartToolStripButton"
        Me.KeyStartToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.KeyStartToolStripButton.Text = "ToolStripButton1"
        Me.KeyStartToolStripButton.ToolTipText = "KeyStart"
        '
        'NaviToolStripBtn
        '
        Me.NaviToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NaviToolStripBtn.Image = My.Resources.Resources.INFO2
        Me.NaviToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NaviToolStripBtn.Name = "NaviToolStripBtn"
        Me.NaviToolStripBtn.Size = New System.Drawing.Size(28, 34)
        Me.NaviToolStripBtn.Text = "ToolStripButton1"
        Me.NaviToolStripBtn.Visible = False
        '
        'HowToToolStripButton
        '
        Me.HowToToolStripButton.Image = My.Resources.Resources.DTH2_icon2016
        Me.HowToToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HowToToolStripButton.Name = "HowToToolStripButton"
        Me.HowToToolStripButton.Size = New System.Drawing.Size(95, 34)
        Me.HowToToolStripButton.Text = "How to use"
        Me.HowToToolStripButton.Visible = False
        '
        'HowToToolStripSeparator
        '
        Me.HowToToolStripSeparator.Name = "HowToToolStripSeparator"
        Me.HowToToolStripSeparator.Size = New System.Drawing.Size(6, 37)
        Me.HowToToolStripSeparator.Visible = False
        '
        'FreezeToolStripBtn
        '
        Me.FreezeToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FreezeToolStripBtn.Enabled = False
        Me.FreezeToolStripBtn.Image = My.Resources.Resources.Freeze_1210
        Me.FreezeToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FreezeToolStripBtn.Name = "FreezeToolStripBtn"
        Me.FreezeToolStripBtn.Size = New System.Drawing.Size(28, 34)
        Me.FreezeToolStripBtn.Text = "ToolStripButton1"
        Me.FreezeToolStripBtn.Visible = False
        '
        'CompleteToolStripBtn
        '
        Me.CompleteToolStripBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CompleteToolStripBtn.Enabled = False
        Me.CompleteToolStripBtn.Image = CType(resources.GetObject("CompleteToolStripBtn.Image"), System.Drawing.Image)
        Me.CompleteToolStripBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CompleteToolStripBtn.Name = "CompleteToolStripBtn"
        Me.CompleteToolStripBtn.Size = New System.Drawing.Size(28, 34)
        Me.CompleteToolStripBtn.Text = "ToolStripButton1"
        Me.CompleteToolStripBtn.Visible = False
        '
        'EditNewToolStripSeparator
        '
        Me.EditNewToolStripSeparator.Name = "EditNewToolStripSeparator"
        Me.EditNewToolStripSeparator.Size = New System.Drawing.Size(6, 37)
        Me.EditNewToolStripSeparator.Visible = False
        '
        'MonitorToolStripButton
        '
        Me.MonitorToolStripButton.BackColor = System.Drawing.SystemColors.Control
        Me.MonitorToolStripButton.CheckOnClick = True
        Me.MonitorToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MonitorToolStripButton.Enabled = False
        Me.MonitorToolStripButton.Image = My.Resources.Resources.SoundOff
        Me.MonitorToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MonitorToolStripButton.Name = "MonitorToolStripButton"
        Me.MonitorToolStripButton.Size = New System.Drawing.Size(28, 34)
        Me.MonitorToolStripButton.Text = "Monitor"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 37)
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'frmBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1276, 764)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmBase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Desk Top Harmony 2"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
