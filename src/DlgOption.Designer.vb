Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgOption
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.TabOption = New System.Windows.Forms.TabControl
        Me.tpPreset = New System.Windows.Forms.TabPage
        Me.chkDisplayChord = New System.Windows.Forms.CheckBox
        Me.grpCreator = New System.Windows.Forms.GroupBox
        Me.txtCreator = New System.Windows.Forms.TextBox
        Me.chkReadOnly = New System.Windows.Forms.CheckBox
        Me.chkHowTo = New System.Windows.Forms.CheckBox
        Me.chkStartform = New System.Windows.Forms.CheckBox
        Me.GrpLanguage = New System.Windows.Forms.GroupBox
        Me.lblDisplay = New System.Windows.Forms.Label
        Me.lblMusical = New System.Windows.Forms.Label
        Me.cmbDisplay = New System.Windows.Forms.ComboBox
        Me.cmbMusical = New System.Windows.Forms.ComboBox
        Me.tpRange = New System.Windows.Forms.TabPage
        Me.grpVoiceRange = New System.Windows.Forms.GroupBox
        Me.rbtUser = New System.Windows.Forms.RadioButton
        Me.rbtScore = New System.Windows.Forms.RadioButton
        Me.btnReset = New System.Windows.Forms.Button
        Me.lblBass = New System.Windows.Forms.Label
        Me.lblTenor = New System.Windows.Forms.Label
        Me.lblAlto = New System.Windows.Forms.Label
        Me.lblSoprano = New System.Windows.Forms.Label
        Me.lblHigh = New System.Windows.Forms.Label
        Me.lblLow = New System.Windows.Forms.Label
        Me.nudBasHigh = New System.Windows.Forms.NumericUpDown
        Me.nudBasLow = New System.Windows.Forms.NumericUpDown
        Me.nudTnrHigh = New System.Windows.Forms.NumericUpDown
        Me.nudTnrLow = New System.Windows.Forms.NumericUpDown
        Me.nudAltHigh = New System.Windows.Forms.NumericUpDown
        Me.nudAltLow = New System.Windows.Forms.NumericUpDown
        Me.nudSopHigh = New System.Windows.Forms.NumericUpDown
        Me.nudSopLow = New System.Windows.Forms.NumericUpDown
        Me.tpKey = New System.Windows.Forms.TabPage
        Me.grpKeyInput = New System.Windows.Forms.GroupBox
        Me.chkKeepVoice = New System.Windows.Forms.CheckBox
        Me.chkMoveAreaNew = New System.Windows.Forms.CheckBox
        Me.chkMoveArea = New System.Windows.Forms.CheckBox
        Me.grpGeneral = New System.Windows.Forms.GroupBox
        Me.chkUpDownKeyPitch = New System.Windows.Forms.CheckBox
        Me.tbPrint = New System.Windows.Forms.TabPage
        Me.grpPrint = New System.Windows.Forms.GroupBox
        Me.chkChordSymbol = New System.Windows.Forms.CheckBox
        Me.chkChordName = New System.Windows.Forms.CheckBox
        Me.tbCorrect = New System.Windows.Forms.TabPage
        Me.grpCorrect = New System.Windows.Forms.GroupBox
        Me.chk56LImit = New System.Windows.Forms.CheckBox
        Me.chkCrossNote = New System.Windows.Forms.CheckBox
        Me.chk6to1 = New System.Windows.Forms.CheckBox
        Me.chkOverInterval = New System.Windows.Forms.CheckBox
        Me.chkW35Note = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabOption.SuspendLayout()
        Me.tpPreset.SuspendLayout()
        Me.grpCreator.SuspendLayout()
        Me.GrpLanguage.SuspendLayout()
        Me.tpRange.SuspendLayout()
        Me.grpVoiceRange.SuspendLayout()
        CType(Me.nudBasHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBasLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTnrHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTnrLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAltHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAltLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSopHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSopLow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpKey.SuspendLayout()
        Me.grpKeyInput.SuspendLayout()
        Me.grpGeneral.SuspendLayout()
        Me.tbPrint.SuspendLayout()
        Me.grpPrint.SuspendLayout()
        Me.tbCorrect.SuspendLayout()
        Me.grpCorrect.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(180, 341)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'TabOption
        '
        Me.TabOption.Controls.Add(Me.tpPreset)
        Me.TabOption.Controls.Add(Me.tpRange)
        Me.TabOption.Controls.Add(Me.tpKey)
        Me.TabOption.Controls.Add(Me.tbPrint)
        Me.TabOption.Controls.Add(Me.tbCorrect)
        Me.TabOption.Location = New System.Drawing.Point(12, 12)
        Me.TabOption.Name = "TabOption"
        Me.TabOption.SelectedIndex = 0
        Me.TabOption.Size = New System.Drawing.Size(312, 311)
        Me.TabOption.TabIndex = 8
        '
        'tpPreset
        '
        Me.tpPreset.BackColor = System.Drawing.Color.Transparent
        Me.tpPreset.Controls.Add(Me.chkDisplayChord)
        Me.tpPreset.Controls.Add(Me.grpCreator)
        Me.tpPreset.Controls.Add(Me.chkReadOnly)
        Me.tpPreset.Controls.Add(Me.chkHowTo)
        Me.tpPreset.Controls.Add(Me.chkStartform)
        Me.tpPreset.Controls.Add(Me.GrpLanguage)
        Me.tpPreset.Location = New System.Drawing.Point(4, 22)
        Me.tpPreset.Name = "tpPreset"
        Me.tpPreset.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPreset.Size = New System.Drawing.Size(304, 285)
        Me.tpPreset.TabIndex = 0
        Me.tpPreset.Text = "Preset"
        Me.tpPreset.UseVisualStyleBackColor = True
        '
        'chkDisplayChord
        '
        Me.chkDisplayChord.AutoSize = True
        Me.chkDisplayChord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayChord.Location = New System.Drawing.Point(30, 207)
        Me.chkDisplayChord.Name = "chkDisplayChord"
        Me.chkDisplayChord.Size = New System.Drawing.Size(151, 16)
        Me.chkDisplayChord.TabIndex = 15
        Me.chkDisplayChord.Text = "Display the chord symbol"
        Me.chkDisplayChord.UseVisualStyleBackColor = True
        '
        'grpCreator
        '
        Me.grpCreator.Controls.Add(Me.txtCreator)
        Me.grpCreator.Location = New System.Drawing.Point(6, 233)
        Me.grpCreator.Name = "grpCreator"
        Me.grpCreator.Size = New System.Drawing.Size(289, 46)
        Me.grpCreator.TabIndex = 13
        Me.grpCreator.TabStop = False
        Me.grpCreator.Text = "Creator's ID"
        '
        'txtCreator
        '
        Me.txtCreator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCreator.Location = New System.Drawing.Point(95, 18)
        Me.txtCreator.Name = "txtCreator"
        Me.txtCreator.Size = New System.Drawing.Size(176, 19)
        Me.txtCreator.TabIndex = 13
        '
        'chkReadOnly
        '
        Me.chkReadOnly.AutoSize = True
        Me.chkReadOnly.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkReadOnly.Location = New System.Drawing.Point(30, 163)
        Me.chkReadOnly.Name = "chkReadOnly"
        Me.chkReadOnly.Size = New System.Drawing.Size(134, 16)
        Me.chkReadOnly.TabIndex = 10
        Me.chkReadOnly.Text = "Read only to file save"
        Me.chkReadOnly.UseVisualStyleBackColor = True
        '
        'chkHowTo
        '
        Me.chkHowTo.AutoSize = True
        Me.chkHowTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHowTo.Location = New System.Drawing.Point(30, 141)
        Me.chkHowTo.Name = "chkHowTo"
        Me.chkHowTo.Size = New System.Drawing.Size(137, 16)
        Me.chkHowTo.TabIndex = 9
        Me.chkHowTo.Text = "Show the how to guide"
        Me.chkHowTo.UseVisualStyleBackColor = True
        Me.chkHowTo.Visible = False
        '
        'chkStartform
        '
        Me.chkStartform.AutoSize = True
        Me.chkStartform.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkStartform.Location = New System.Drawing.Point(30, 119)
        Me.chkStartform.Name = "chkStartform"
        Me.chkStartform.Size = New System.Drawing.Size(143, 16)
        Me.chkStartform.TabIndex = 8
        Me.chkStartform.Text = "Show the start up guide"
        Me.chkStartform.UseVisualStyleBackColor = True
        '
        'GrpLanguage
        '
        Me.GrpLanguage.Controls.Add(Me.lblDisplay)
        Me.GrpLanguage.Controls.Add(Me.lblMusical)
        Me.GrpLanguage.Controls.Add(Me.cmbDisplay)
        Me.GrpLanguage.Controls.Add(Me.cmbMusical)
        Me.GrpLanguage.Location = New System.Drawing.Point(6, 6)
        Me.GrpLanguage.Name = "GrpLanguage"
        Me.GrpLanguage.Size = New System.Drawing.Size(289, 107)
        Me.GrpLanguage.TabIndex = 2
        Me.GrpLanguage.TabStop = False
        Me.GrpLanguage.Text = "Language"
        '
        'lblDisplay
        '
        Me.lblDisplay.AutoSize = True
        Me.lblDisplay.Location = New System.Drawing.Point(23, 75)
        Me.lblDisplay.Name = "lblDisplay"
        Me.lblDisplay.Size = New System.Drawing.Size(95, 12)
        Me.lblDisplay.TabIndex = 3
        Me.lblDisplay.Text = "Display Language"
        Me.lblDisplay.Visible = False
        '
        'lblMusical
        '
        Me.lblMusical.AutoSize = True
        Me.lblMusical.Location = New System.Drawing.Point(22, 36)
        Me.lblMusical.Name = "lblMusical"
        Me.lblMusical.Size = New System.Drawing.Size(96, 12)
        Me.lblMusical.TabIndex = 2
        Me.lblMusical.Text = "Musical Language"
        '
        'cmbDisplay
        '
        Me.cmbDisplay.BackColor = System.Drawing.Color.Gainsboro
        Me.cmbDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbDisplay.FormattingEnabled = True
        Me.cmbDisplay.Location = New System.Drawing.Point(126, 72)
        Me.cmbDisplay.Name = "cmbDisplay"
        Me.cmbDisplay.Size = New System.Drawing.Size(145, 20)
        Me.cmbDisplay.TabIndex = 1
        Me.cmbDisplay.Visible = False
        '
        'cmbMusical
        '
        Me.cmbMusical.BackColor = System.Drawing.Color.Gainsboro
        Me.cmbMusical.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbMusical.FormattingEnabled = True
        Me.cmbMusical.Location = New System.Drawing.Point(126, 33)
        Me.cmbMusical.Name = "cmbMusical"
        Me.cmbMusical.Size = New System.Drawing.Size(145, 20)
        Me.cmbMusical.TabIndex = 0
        '
        'tpRange
        '
        Me.tpRange.BackColor = System.Drawing.Color.Transparent
        Me.tpRange.Controls.Add(Me.grpVoiceRange)
        Me.tpRange.Location = New System.Drawing.Point(4, 22)
        Me.tpRange.Name = "tpRange"
        Me.tpRange.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRange.Size = New System.Drawing.Size(304, 285)
        Me.tpRange.TabIndex = 1
        Me.tpRange.Text = "Range"
        Me.tpRange.UseVisualStyleBackColor = True
        '
        'grpVoiceRange
        '
        Me.grpVoiceRange.BackColor = System.Drawing.Color.Transparent
        Me.grpVoiceRange.Controls.Add(Me.rbtUser)
        Me.grpVoiceRange.Controls.Add(Me.rbtScore)
        Me.grpVoiceRange.Controls.Add(Me.btnReset)
        Me.grpVoiceRange.Controls.Add(Me.lblBass)
        Me.grpVoiceRange.Controls.Add(Me.lblTenor)
        Me.grpVoiceRange.Controls.Add(Me.lblAlto)
        Me.grpVoiceRange.Controls.Add(Me.lblSoprano)
        Me.grpVoiceRange.Controls.Add(Me.lblHigh)
        Me.grpVoiceRange.Controls.Add(Me.lblLow)
        Me.grpVoiceRange.Controls.Add(Me.nudBasHigh)
        Me.grpVoiceRange.Controls.Add(Me.nudBasLow)
        Me.grpVoiceRange.Controls.Add(Me.nudTnrHigh)
        Me.grpVoiceRange.Controls.Add(Me.nudTnrLow)
        Me.grpVoiceRange.Controls.Add(Me.nudAltHigh)
        Me.grpVoiceRange.Controls.Add(Me.nudAltLow)
        Me.grpVoiceRange.Controls.Add(Me.nudSopHigh)
        Me.grpVoiceRange.Controls.Add(Me.nudSopLow)
        Me.grpVoiceRange.Location = New System.Drawing.Point(6, 12)
        Me.grpVoiceRange.Name = "grpVoiceRange"
        Me.grpVoiceRange.Size = New System.Drawing.Size(292, 267)
        Me.grpVoiceRange.TabIndex = 3
        Me.grpVoiceRange.TabStop = False
        Me.grpVoiceRange.Text = "Range"
        '
        'rbtUser
        '
        Me.rbtUser.AutoSize = True
        Me.rbtUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbtUser.Location = New System.Drawing.Point(156, 29)
        Me.rbtUser.Name = "rbtUser"
        Me.rbtUser.Size = New System.Drawing.Size(46, 16)
        Me.rbtUser.TabIndex = 16
        Me.rbtUser.TabStop = True
        Me.rbtUser.Text = "User"
        Me.rbtUser.UseVisualStyleBackColor = True
        '
        'rbtScore
        '
        Me.rbtScore.AutoSize = True
        Me.rbtScore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbtScore.Location = New System.Drawing.Point(84, 29)
        Me.rbtScore.Name = "rbtScore"
        Me.rbtScore.Size = New System.Drawing.Size(51, 16)
        Me.rbtScore.TabIndex = 15
        Me.rbtScore.TabStop = True
        Me.rbtScore.Text = "Score"
        Me.rbtScore.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReset.Location = New System.Drawing.Point(103, 222)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(84, 22)
        Me.btnReset.TabIndex = 14
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'lblBass
        '
        Me.lblBass.AutoSize = True
        Me.lblBass.Location = New System.Drawing.Point(35, 167)
        Me.lblBass.Name = "lblBass"
        Me.lblBass.Size = New System.Drawing.Size(31, 12)
        Me.lblBass.TabIndex = 13
        Me.lblBass.Text = "Bass"
        '
        'lblTenor
        '
        Me.lblTenor.AutoSize = True
        Me.lblTenor.Location = New System.Drawing.Point(35, 142)
        Me.lblTenor.Name = "lblTenor"
        Me.lblTenor.Size = New System.Drawing.Size(34, 12)
        Me.lblTenor.TabIndex = 12
        Me.lblTenor.Text = "Tenor"
        '
        'lblAlto
        '
        Me.lblAlto.AutoSize = True
        Me.lblAlto.Location = New System.Drawing.Point(35, 117)
        Me.lblAlto.Name = "lblAlto"
        Me.lblAlto.Size = New System.Drawing.Size(26, 12)
        Me.lblAlto.TabIndex = 11
        Me.lblAlto.Text = "Alto"
        '
        'lblSoprano
        '
        Me.lblSoprano.AutoSize = True
        Me.lblSoprano.Location = New System.Drawing.Point(35, 92)
        Me.lblSoprano.Name = "lblSoprano"
        Me.lblSoprano.Size = New System.Drawing.Size(46, 12)
        Me.lblSoprano.TabIndex = 10
        Me.lblSoprano.Text = "Soprano"
        '
        'lblHigh
        '
        Me.lblHigh.AutoSize = True
        Me.lblHigh.Location = New System.Drawing.Point(202, 70)
        Me.lblHigh.Name = "lblHigh"
        Me.lblHigh.Size = New System.Drawing.Size(28, 12)
        Me.lblHigh.TabIndex = 9
        Me.lblHigh.Text = "High"
        '
        'lblLow
        '
        Me.lblLow.AutoSize = True
        Me.lblLow.Location = New System.Drawing.Point(131, 70)
        Me.lblLow.Name = "lblLow"
        Me.lblLow.Size = New System.Drawing.Size(25, 12)
        Me.lblLow.TabIndex = 8
        Me.lblLow.Text = "Low"
        '
        'nudBasHigh
        '
        Me.nudBasHigh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudBasHigh.Location = New System.Drawing.Point(204, 165)
        Me.nudBasHigh.Maximum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.nudBasHigh.Minimum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudBasHigh.Name = "nudBasHigh"
        Me.nudBasHigh.Size = New System.Drawing.Size(41, 19)
        Me.nudBasHigh.TabIndex = 7
        Me.nudBasHigh.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'nudBasLow
        '
        Me.nudBasLow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudBasLow.Location = New System.Drawing.Point(123, 165)
        Me.nudBasLow.Maximum = New Decimal(New Integer() {43, 0, 0, 0})
        Me.nudBasLow.Minimum = New Decimal(New Integer() {36, 0, 0, 0})
        Me.nudBasLow.Name = "nudBasLow"
        Me.nudBasLow.Size = New System.Drawing.Size(41, 19)
        Me.nudBasLow.TabIndex = 6
        Me.nudBasLow.Value = New Decimal(New Integer() {36, 0, 0, 0})
        '
        'nudTnrHigh
        '
        Me.nudTnrHigh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudTnrHigh.Location = New System.Drawing.Point(204, 140)
        Me.nudTnrHigh.Maximum = New Decimal(New Integer() {71, 0, 0, 0})
        Me.nudTnrHigh.Minimum = New Decimal(New Integer() {67, 0, 0, 0})
        Me.nudTnrHigh.Name = "nudTnrHigh"
        Me.nudTnrHigh.Size = New System.Drawing.Size(41, 19)
        Me.nudTnrHigh.TabIndex = 5
        Me.nudTnrHigh.Value = New Decimal(New Integer() {67, 0, 0, 0})
        '
        'nudTnrLow
        '
        Me.nudTnrLow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudTnrLow.Location = New System.Drawing.Point(123, 140)
        Me.nudTnrLow.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudTnrLow.Minimum = New Decimal(New Integer() {47, 0, 0, 0})
        Me.nudTnrLow.Name = "nudTnrLow"
        Me.nudTnrLow.Size = New System.Drawing.Size(41, 19)
        Me.nudTnrLow.TabIndex = 4
        Me.nudTnrLow.Value = New Decimal(New Integer() {47, 0, 0, 0})
        '
        'nudAltHigh
        '
        Me.nudAltHigh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudAltHigh.Location = New System.Drawing.Point(204, 115)
        Me.nudAltHigh.Maximum = New Decimal(New Integer() {76, 0, 0, 0})
        Me.nudAltHigh.Minimum = New Decimal(New Integer() {72, 0, 0, 0})
        Me.nudAltHigh.Name = "nudAltHigh"
        Me.nudAltHigh.Size = New System.Drawing.Size(41, 19)
        Me.nudAltHigh.TabIndex = 3
        Me.nudAltHigh.Value = New Decimal(New Integer() {72, 0, 0, 0})
        '
        'nudAltLow
        '
        Me.nudAltLow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudAltLow.Location = New System.Drawing.Point(123, 115)
        Me.nudAltLow.Maximum = New Decimal(New Integer() {57, 0, 0, 0})
        Me.nudAltLow.Minimum = New Decimal(New Integer() {53, 0, 0, 0})
        Me.nudAltLow.Name = "nudAltLow"
        Me.nudAltLow.Size = New System.Drawing.Size(41, 19)
        Me.nudAltLow.TabIndex = 2
        Me.nudAltLow.Value = New Decimal(New Integer() {53, 0, 0, 0})
        '
        'nudSopHigh
        '
        Me.nudSopHigh.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudSopHigh.Location = New System.Drawing.Point(204, 90)
        Me.nudSopHigh.Maximum = New Decimal(New Integer() {84, 0, 0, 0})
        Me.nudSopHigh.Minimum = New Decimal(New Integer() {79, 0, 0, 0})
        Me.nudSopHigh.Name = "nudSopHigh"
        Me.nudSopHigh.Size = New System.Drawing.Size(41, 19)
        Me.nudSopHigh.TabIndex = 1
        Me.nudSopHigh.Value = New Decimal(New Integer() {79, 0, 0, 0})
        '
        'nudSopLow
        '
        Me.nudSopLow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudSopLow.Location = New System.Drawing.Point(123, 90)
        Me.nudSopLow.Maximum = New Decimal(New Integer() {62, 0, 0, 0})
        Me.nudSopLow.Minimum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudSopLow.Name = "nudSopLow"
        Me.nudSopLow.Size = New System.Drawing.Size(41, 19)
        Me.nudSopLow.TabIndex = 0
        Me.nudSopLow.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'tpKey
        '
        Me.tpKey.Controls.Add(Me.grpKeyInput)
        Me.tpKey.Controls.Add(Me.grpGeneral)
        Me.tpKey.Location = New System.Drawing.Point(4, 22)
        Me.tpKey.Name = "tpKey"
        Me.tpKey.Size = New System.Drawing.Size(304, 285)
        Me.tpKey.TabIndex = 2
        Me.tpKey.Text = "KeyOption"
        Me.tpKey.UseVisualStyleBackColor = True
        '
        'grpKeyInput
        '
        Me.grpKeyInput.Controls.Add(Me.chkKeepVoice)
        Me.grpKeyInput.Controls.Add(Me.chkMoveAreaNew)
        Me.grpKeyInput.Controls.Add(Me.chkMoveArea)
        Me.grpKeyInput.Location = New System.Drawing.Point(14, 127)
        Me.grpKeyInput.Name = "grpKeyInput"
        Me.grpKeyInput.Size = New System.Drawing.Size(273, 155)
        Me.grpKeyInput.TabIndex = 19
        Me.grpKeyInput.TabStop = False
        Me.grpKeyInput.Text = "KeyInput"
        '
        'chkKeepVoice
        '
        Me.chkKeepVoice.AutoSize = True
        Me.chkKeepVoice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkKeepVoice.Location = New System.Drawing.Point(19, 40)
        Me.chkKeepVoice.Name = "chkKeepVoice"
        Me.chkKeepVoice.Size = New System.Drawing.Size(104, 16)
        Me.chkKeepVoice.TabIndex = 20
        Me.chkKeepVoice.Text = "Next keep voice"
        Me.chkKeepVoice.UseVisualStyleBackColor = True
        '
        'chkMoveAreaNew
        '
        Me.chkMoveAreaNew.AutoSize = True
        Me.chkMoveAreaNew.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMoveAreaNew.Location = New System.Drawing.Point(19, 62)
        Me.chkMoveAreaNew.Name = "chkMoveAreaNew"
        Me.chkMoveAreaNew.Size = New System.Drawing.Size(160, 16)
        Me.chkMoveAreaNew.TabIndex = 19
        Me.chkMoveAreaNew.Text = "Move area vertical new file"
        Me.chkMoveAreaNew.UseVisualStyleBackColor = True
        Me.chkMoveAreaNew.Visible = False
        '
        'chkMoveArea
        '
        Me.chkMoveArea.AutoSize = True
        Me.chkMoveArea.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMoveArea.Location = New System.Drawing.Point(19, 18)
        Me.chkMoveArea.Name = "chkMoveArea"
        Me.chkMoveArea.Size = New System.Drawing.Size(116, 16)
        Me.chkMoveArea.TabIndex = 18
        Me.chkMoveArea.Text = "Move area vertical"
        Me.chkMoveArea.UseVisualStyleBackColor = True
        '
        'grpGeneral
        '
        Me.grpGeneral.Controls.Add(Me.chkUpDownKeyPitch)
        Me.grpGeneral.Location = New System.Drawing.Point(14, 12)
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.Size = New System.Drawing.Size(273, 109)
        Me.grpGeneral.TabIndex = 18
        Me.grpGeneral.TabStop = False
        Me.grpGeneral.Text = "General"
        '
        'chkUpDownKeyPitch
        '
        Me.chkUpDownKeyPitch.AutoSize = True
        Me.chkUpDownKeyPitch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUpDownKeyPitch.Location = New System.Drawing.Point(19, 18)
        Me.chkUpDownKeyPitch.Name = "chkUpDownKeyPitch"
        Me.chkUpDownKeyPitch.Size = New System.Drawing.Size(177, 16)
        Me.chkUpDownKeyPitch.TabIndex = 16
        Me.chkUpDownKeyPitch.Text = "Pitch change PageUpDownKey"
        Me.chkUpDownKeyPitch.UseVisualStyleBackColor = True
        '
        'tbPrint
        '
        Me.tbPrint.Controls.Add(Me.grpPrint)
        Me.tbPrint.Location = New System.Drawing.Point(4, 22)
        Me.tbPrint.Name = "tbPrint"
        Me.tbPrint.Size = New System.Drawing.Size(304, 285)
        Me.tbPrint.TabIndex = 3
        Me.tbPrint.Text = "Print"
        Me.tbPrint.UseVisualStyleBackColor = True
        '
        'grpPrint
        '
        Me.grpPrint.Controls.Add(Me.chkChordSymbol)
        Me.grpPrint.Controls.Add(Me.chkChordName)
        Me.grpPrint.Location = New System.Drawing.Point(3, 3)
        Me.grpPrint.Name = "grpPrint"
        Me.grpPrint.Size = New System.Drawing.Size(298, 279)
        Me.grpPrint.TabIndex = 0
        Me.grpPrint.TabStop = False
        Me.grpPrint.Text = "Print Option"
        '
        'chkChordSymbol
        '
        Me.chkChordSymbol.AutoSize = True
        Me.chkChordSymbol.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkChordSymbol.Location = New System.Drawing.Point(25, 74)
        Me.chkChordSymbol.Name = "chkChordSymbol"
        Me.chkChordSymbol.Size = New System.Drawing.Size(119, 16)
        Me.chkChordSymbol.TabIndex = 1
        Me.chkChordSymbol.Text = "Hide Chord Symbol"
        Me.chkChordSymbol.UseVisualStyleBackColor = True
        '
        'chkChordName
        '
        Me.chkChordName.AutoSize = True
        Me.chkChordName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkChordName.Location = New System.Drawing.Point(25, 39)
        Me.chkChordName.Name = "chkChordName"
        Me.chkChordName.Size = New System.Drawing.Size(111, 16)
        Me.chkChordName.TabIndex = 0
        Me.chkChordName.Text = "Hide Chord Name"
        Me.chkChordName.UseVisualStyleBackColor = True
        '
        'tbCorrect
        '
        Me.tbCorrect.Controls.Add(Me.grpCorrect)
        Me.tbCorrect.Location = New System.Drawing.Point(4, 22)
        Me.tbCorrect.Name = "tbCorrect"
        Me.tbCorrect.Size = New System.Drawing.Size(304, 285)
        Me.tbCorrect.TabIndex = 4
        Me.tbCorrect.Text = "Correct"
        Me.tbCorrect.UseVisualStyleBackColor = True
        '
        'grpCorrect
        '
        Me.grpCorrect.Controls.Add(Me.chk56LImit)
        Me.grpCorrect.Controls.Add(Me.chkCrossNote)
        Me.grpCorrect.Controls.Add(Me.chk6to1)
        Me.grpCorrect.Controls.Add(Me.chkOverInterval)
        Me.grpCorrect.Controls.Add(Me.chkW35Note)
        Me.grpCorrect.Location = New System.Drawing.Point(3, 4)
        Me.grpCorrect.Name = "grpCorrect"
        Me.grpCorrect.Size = New System.Drawing.Size(293, 278)
        Me.grpCorrect.TabIndex = 0
        Me.grpCorrect.TabStop = False
        Me.grpCorrect.Text = "Correct"
        '
        'chk56LImit
        '
        Me.chk56LImit.AutoSize = True
        Me.chk56LImit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk56LImit.Location = New System.Drawing.Point(15, 101)
        Me.chk56LImit.Name = "chk56LImit"
        Me.chk56LImit.Size = New System.Drawing.Size(58, 16)
        Me.chk56LImit.TabIndex = 4
        Me.chk56LImit.Text = "56Limit"
        Me.chk56LImit.UseVisualStyleBackColor = True
        '
        'chkCrossNote
        '
        Me.chkCrossNote.AutoSize = True
        Me.chkCrossNote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCrossNote.Location = New System.Drawing.Point(15, 123)
        Me.chkCrossNote.Name = "chkCrossNote"
        Me.chkCrossNote.Size = New System.Drawing.Size(79, 16)
        Me.chkCrossNote.TabIndex = 3
        Me.chkCrossNote.Text = "Cross Note"
        Me.chkCrossNote.UseVisualStyleBackColor = True
        Me.chkCrossNote.Visible = False
        '
        'chk6to1
        '
        Me.chk6to1.AutoSize = True
        Me.chk6to1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk6to1.Location = New System.Drawing.Point(15, 79)
        Me.chk6to1.Name = "chk6to1"
        Me.chk6to1.Size = New System.Drawing.Size(53, 16)
        Me.chk6to1.TabIndex = 2
        Me.chk6to1.Text = "VI to I"
        Me.chk6to1.UseVisualStyleBackColor = True
        '
        'chkOverInterval
        '
        Me.chkOverInterval.AutoSize = True
        Me.chkOverInterval.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkOverInterval.Location = New System.Drawing.Point(15, 57)
        Me.chkOverInterval.Name = "chkOverInterval"
        Me.chkOverInterval.Size = New System.Drawing.Size(87, 16)
        Me.chkOverInterval.TabIndex = 1
        Me.chkOverInterval.Text = "Over Interval"
        Me.chkOverInterval.UseVisualStyleBackColor = True
        '
        'chkW35Note
        '
        Me.chkW35Note.AutoSize = True
        Me.chkW35Note.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkW35Note.Location = New System.Drawing.Point(15, 35)
        Me.chkW35Note.Name = "chkW35Note"
        Me.chkW35Note.Size = New System.Drawing.Size(65, 16)
        Me.chkW35Note.TabIndex = 0
        Me.chkW35Note.Text = "w35Note"
        Me.chkW35Note.UseVisualStyleBackColor = True
        '
        'DlgOption
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(338, 380)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabOption)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DlgOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabOption.ResumeLayout(False)
        Me.tpPreset.ResumeLayout(False)
        Me.tpPreset.PerformLayout()
        Me.grpCreator.ResumeLayout(False)
        Me.grpCreator.PerformLayout()
        Me.GrpLanguage.ResumeLayout(False)
        Me.GrpLanguage.PerformLayout()
        Me.tpRange.ResumeLayout(False)
        Me.grpVoiceRange.ResumeLayout(False)
        Me.grpVoiceRange.PerformLayout()
        CType(Me.nudBasHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBasLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTnrHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTnrLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAltHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAltLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSopHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSopLow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpKey.ResumeLayout(False)
        Me.grpKeyInput.ResumeLayout(False)
        Me.grpKeyInput.PerformLayout()
        Me.grpGeneral.ResumeLayout(False)
        Me.grpGeneral.PerformLayout()
        Me.tbPrint.ResumeLayout(False)
        Me.grpPrint.ResumeLayout(False)
        Me.grpPrint.PerformLayout()
        Me.tbCorrect.ResumeLayout(False)
        Me.grpCorrect.ResumeLayout(False)
        Me.grpCorrect.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TabOption As System.Windows.Forms.TabControl
    Friend WithEvents tpPreset As System.Windows.Forms.TabPage
    Friend WithEvents chkReadOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkHowTo As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartform As System.Windows.Forms.CheckBox
    Friend WithEvents GrpLanguage As System.Windows.Forms.GroupBox
    Friend WithEvents lblDisplay As System.Windows.Forms.Label
    Friend WithEvents lblMusical As System.Windows.Forms.Label
    Friend WithEvents cmbDisplay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMusical As System.Windows.Forms.ComboBox
    Friend WithEvents tpRange As System.Windows.Forms.TabPage
    Friend WithEvents grpVoiceRange As System.Windows.Forms.GroupBox
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents lblBass As System.Windows.Forms.Label
    Friend WithEvents lblTenor As System.Windows.Forms.Label
    Friend WithEvents lblAlto As System.Windows.Forms.Label
    Friend WithEvents lblSoprano As System.Windows.Forms.Label
    Friend WithEvents lblHigh As System.Windows.Forms.Label
    Friend WithEvents lblLow As System.Windows.Forms.Label
    Friend WithEvents nudBasHigh As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudBasLow As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudTnrHigh As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudTnrLow As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAltHigh As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAltLow As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudSopHigh As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudSopLow As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbtUser As System.Windows.Forms.RadioButton
    Friend WithEvents rbtScore As System.Windows.Forms.RadioButton
    Friend WithEvents grpCreator As System.Windows.Forms.GroupBox
    Friend WithEvents txtCreator As System.Windows.Forms.TextBox
    Friend WithEvents chkDisplayChord As System.Windows.Forms.CheckBox
    Friend WithEvents tpKey As System.Windows.Forms.TabPage
    Friend WithEvents grpKeyInput As System.Windows.Forms.GroupBox
    Friend WithEvents chkMoveAreaNew As System.Windows.Forms.CheckBox
    Friend WithEvents chkMoveArea As System.Windows.Forms.CheckBox
    Friend WithEvents grpGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents chkUpDownKeyPitch As System.Windows.Forms.CheckBox
    Friend WithEvents chkKeepVoice As System.Windows.Forms.CheckBox
    Friend WithEvents tbPrint As System.Windows.Forms.TabPage
    Friend WithEvents grpPrint As System.Windows.Forms.GroupBox
    Friend WithEvents chkChordSymbol As System.Windows.Forms.CheckBox
    Friend WithEvents chkChordName As System.Windows.Forms.CheckBox
    Friend WithEvents tbCorrect As System.Windows.Forms.TabPage
    Friend WithEvents grpCorrect As System.Windows.Forms.GroupBox
    Friend WithEvents chkW35Note As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverInterval As System.Windows.Forms.CheckBox
    Friend WithEvents chkCrossNote As System.Windows.Forms.CheckBox
    Friend WithEvents chk6to1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk56LImit As System.Windows.Forms.CheckBox

End Class
