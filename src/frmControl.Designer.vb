<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmControl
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TimerPlay = New System.Windows.Forms.Timer(Me.components)
        Me.lblBeat = New System.Windows.Forms.Label
        Me.lblBars = New System.Windows.Forms.Label
        Me.lblTempo = New System.Windows.Forms.Label
        Me.TimerIndicator = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSolo1 = New System.Windows.Forms.Button
        Me.btnSolo2 = New System.Windows.Forms.Button
        Me.btnSolo3 = New System.Windows.Forms.Button
        Me.btnSolo4 = New System.Windows.Forms.Button
        Me.pnlSolo = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlTempo = New System.Windows.Forms.Panel
        Me.btnFast = New System.Windows.Forms.Button
        Me.btnSlow = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.trbTempo = New System.Windows.Forms.TrackBar
        Me.pnlInstruments = New System.Windows.Forms.Panel
        Me.cmbInst = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudProgramChange = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.nudChordAssistant = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.nudCorrection = New System.Windows.Forms.NumericUpDown
        Me.TimerOneNote = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSolo.SuspendLayout()
        Me.pnlTempo.SuspendLayout()
        CType(Me.trbTempo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInstruments.SuspendLayout()
        CType(Me.nudProgramChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudChordAssistant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCorrection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TimerPlay
        '
        '
        'lblBeat
        '
        Me.lblBeat.BackColor = System.Drawing.Color.DimGray
        Me.lblBeat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBeat.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBeat.ForeColor = System.Drawing.Color.Orange
        Me.lblBeat.Location = New System.Drawing.Point(59, 4)
        Me.lblBeat.Name = "lblBeat"
        Me.lblBeat.Size = New System.Drawing.Size(27, 28)
        Me.lblBeat.TabIndex = 8
        Me.lblBeat.Text = "0"
        Me.lblBeat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBars
        '
        Me.lblBars.BackColor = System.Drawing.Color.DimGray
        Me.lblBars.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBars.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBars.ForeColor = System.Drawing.Color.Orange
        Me.lblBars.Location = New System.Drawing.Point(10, 4)
        Me.lblBars.Name = "lblBars"
        Me.lblBars.Size = New System.Drawing.Size(43, 28)
        Me.lblBars.TabIndex = 7
        Me.lblBars.Text = "0"
        Me.lblBars.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTempo
        '
        Me.lblTempo.AutoSize = True
        Me.lblTempo.Location = New System.Drawing.Point(92, 13)
        Me.lblTempo.Name = "lblTempo"
        Me.lblTempo.Size = New System.Drawing.Size(51, 12)
        Me.lblTempo.TabIndex = 6
        Me.lblTempo.Text = "lblTempo"
        '
        'TimerIndicator
        '
        '
        'btnSolo1
        '
        Me.btnSolo1.BackColor = System.Drawing.Color.DimGray
        Me.btnSolo1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSolo1.FlatAppearance.BorderColor = System.Drawing.Color.GreenYellow
        Me.btnSolo1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.btnSolo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSolo1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSolo1.ForeColor = System.Drawing.Color.Orange
        Me.btnSolo1.Location = New System.Drawing.Point(43, 4)
        Me.btnSolo1.Name = "btnSolo1"
        Me.btnSolo1.Size = New System.Drawing.Size(25, 21)
        Me.btnSolo1.TabIndex = 14
        Me.btnSolo1.TabStop = False
        Me.btnSolo1.Tag = "1"
        Me.btnSolo1.Text = "B"
        Me.btnSolo1.UseVisualStyleBackColor = False
        '
        'btnSolo2
        '
        Me.btnSolo2.BackColor = System.Drawing.Color.DimGray
        Me.btnSolo2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSolo2.FlatAppearance.BorderColor = System.Drawing.Color.GreenYellow
        Me.btnSolo2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.btnSolo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSolo2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSolo2.ForeColor = System.Drawing.Color.Orange
        Me.btnSolo2.Location = New System.Drawing.Point(74, 4)
        Me.btnSolo2.Name = "btnSolo2"
        Me.btnSolo2.Size = New System.Drawing.Size(25, 21)
        Me.btnSolo2.TabIndex = 15
        Me.btnSolo2.TabStop = False
        Me.btnSolo2.Tag = "2"
        Me.btnSolo2.Text = "T"
        Me.btnSolo2.UseVisualStyleBackColor = False
        '
        'btnSolo3
        '
        Me.btnSolo3.BackColor = System.Drawing.Color.DimGray
        Me.btnSolo3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSolo3.FlatAppearance.BorderColor = System.Drawing.Color.GreenYellow
        Me.btnSolo3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.btnSolo3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSolo3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSolo3.ForeColor = System.Drawing.Color.Orange
        Me.btnSolo3.Location = New System.Drawing.Point(105, 4)
        Me.btnSolo3.Name = "btnSolo3"
        Me.btnSolo3.Size = New System.Drawing.Size(25, 21)
        Me.btnSolo3.TabIndex = 16
        Me.btnSolo3.TabStop = False
        Me.btnSolo3.Tag = "3"
        Me.btnSolo3.Text = "A"
        Me.btnSolo3.UseVisualStyleBackColor = False
        '
        'btnSolo4
        '
        Me.btnSolo4.BackColor = System.Drawing.Color.DimGray
        Me.btnSolo4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSolo4.FlatAppearance.BorderColor = System.Drawing.Color.GreenYellow
        Me.btnSolo4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.btnSolo4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSolo4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSolo4.ForeColor = System.Drawing.Color.Orange
        Me.btnSolo4.Location = New System.Drawing.Point(136, 4)
        Me.btnSolo4.Name = "btnSolo4"
        Me.btnSolo4.Size = New System.Drawing.Size(25, 21)
        Me.btnSolo4.TabIndex = 17
        Me.btnSolo4.TabStop = False
        Me.btnSolo4.Tag = "4"
        Me.btnSolo4.Text = "S"
        Me.btnSolo4.UseVisualStyleBackColor = False
        '
        'pnlSolo
        '
        Me.pnlSolo.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pnlSolo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSolo.Controls.Add(Me.Label3)
        Me.pnlSolo.Controls.Add(Me.btnSolo4)
        Me.pnlSolo.Controls.Add(Me.btnSolo1)
        Me.pnlSolo.Controls.Add(Me.btnSolo3)
        Me.pnlSolo.Controls.Add(Me.btnSolo2)
        Me.pnlSolo.Enabled = False
        Me.pnlSolo.Location = New System.Drawing.Point(586, 4)
        Me.pnlSolo.Name = "pnlSolo"
        Me.pnlSolo.Size = New System.Drawing.Size(167, 30)
        Me.pnlSolo.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 14)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Solo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTempo
        '
        Me.pnlTempo.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pnlTempo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTempo.Controls.Add(Me.btnFast)
        Me.pnlTempo.Controls.Add(Me.btnSlow)
        Me.pnlTempo.Controls.Add(Me.Label1)
        Me.pnlTempo.Controls.Add(Me.trbTempo)
        Me.pnlTempo.Enabled = False
        Me.pnlTempo.Location = New System.Drawing.Point(149, 4)
        Me.pnlTempo.Name = "pnlTempo"
        Me.pnlTempo.Size = New System.Drawing.Size(198, 31)
        Me.pnlTempo.TabIndex = 19
        '
        'btnFast
        '
        Me.btnFast.Location = New System.Drawing.Point(177, 4)
        Me.btnFast.Name = "btnFast"
        Me.btnFast.Size = New System.Drawing.Size(15, 22)
        Me.btnFast.TabIndex = 10
        Me.btnFast.TabStop = False
        Me.btnFast.Tag = "1"
        Me.btnFast.UseVisualStyleBackColor = True
        '
        'btnSlow
        '
        Me.btnSlow.Location = New System.Drawing.Point(49, 4)
        Me.btnSlow.Name = "btnSlow"
        Me.btnSlow.Size = New System.Drawing.Size(15, 22)
        Me.btnSlow.TabIndex = 9
        Me.btnSlow.TabStop = False
        Me.btnSlow.Tag = "-1"
        Me.btnSlow.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Tempo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'trbTempo
        '
        Me.trbTempo.AutoSize = False
        Me.trbTempo.LargeChange = 10
        Me.trbTempo.Location = New System.Drawing.Point(59, 5)
        Me.trbTempo.Maximum = 320
        Me.trbTempo.Minimum = 10
        Me.trbTempo.Name = "trbTempo"
        Me.trbTempo.Size = New System.Drawing.Size(123, 20)
        Me.trbTempo.TabIndex = 7
        Me.trbTempo.TabStop = False
        Me.trbTempo.TickFrequency = 20
        Me.trbTempo.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trbTempo.Value = 120
        '
        'pnlInstruments
        '
        Me.pnlInstruments.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pnlInstruments.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlInstruments.Controls.Add(Me.cmbInst)
        Me.pnlInstruments.Controls.Add(Me.Label2)
        Me.pnlInstruments.Controls.Add(Me.nudProgramChange)
        Me.pnlInstruments.Enabled = False
        Me.pnlInstruments.Location = New System.Drawing.Point(353, 4)
        Me.pnlInstruments.Name = "pnlInstruments"
        Me.pnlInstruments.Size = New System.Drawing.Size(227, 31)
        Me.pnlInstruments.TabIndex = 20
        '
        'cmbInst
        '
        Me.cmbInst.BackColor = System.Drawing.Color.DimGray
        Me.cmbInst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbInst.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbInst.ForeColor = System.Drawing.Color.Orange
        Me.cmbInst.FormattingEnabled = True
        Me.cmbInst.Items.AddRange(New Object() {"Piano", "Percussion", "Organ", "Guitar", "Bass", "Strings", "Ensamble", "Brass", "Lead", "Pipe", "Synth", "Pad", "FX", "Ethnic", "Percussive", "SE"})
        Me.cmbInst.Location = New System.Drawing.Point(72, 5)
        Me.cmbInst.Name = "cmbInst"
        Me.cmbInst.Size = New System.Drawing.Size(99, 20)
        Me.cmbInst.TabIndex = 8
        Me.cmbInst.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Instruments"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'nudProgramChange
        '
        Me.nudProgramChange.BackColor = System.Drawing.Color.DimGray
        Me.nudProgramChange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nudProgramChange.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold)
        Me.nudProgramChange.ForeColor = System.Drawing.Color.Orange
        Me.nudProgramChange.Location = New System.Drawing.Point(177, 6)
        Me.nudProgramChange.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudProgramChange.Name = "nudProgramChange"
        Me.nudProgramChange.Size = New System.Drawing.Size(44, 19)
        Me.nudProgramChange.TabIndex = 6
        Me.nudProgramChange.TabStop = False
        Me.nudProgramChange.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(762, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 12)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "CSA"
        '
        'nudChordAssistant
        '
        Me.nudChordAssistant.InterceptArrowKeys = False
        Me.nudChordAssistant.Location = New System.Drawing.Point(759, 16)
        Me.nudChordAssistant.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudChordAssistant.Name = "nudChordAssistant"
        Me.nudChordAssistant.ReadOnly = True
        Me.nudChordAssistant.Size = New System.Drawing.Size(34, 19)
        Me.nudChordAssistant.TabIndex = 21
        Me.nudChordAssistant.TabStop = False
        Me.nudChordAssistant.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(799, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 12)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "RTC"
        '
        'nudCorrection
        '
        Me.nudCorrection.InterceptArrowKeys = False
        Me.nudCorrection.Location = New System.Drawing.Point(799, 16)
        Me.nudCorrection.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudCorrection.Name = "nudCorrection"
        Me.nudCorrection.ReadOnly = True
        Me.nudCorrection.Size = New System.Drawing.Size(34, 19)
        Me.nudCorrection.TabIndex = 23
        Me.nudCorrection.TabStop = False
        Me.nudCorrection.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TimerOneNote
        '
        '
        'frmControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1072, 40)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudCorrection)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nudChordAssistant)
        Me.Controls.Add(Me.pnlInstruments)
        Me.Controls.Add(Me.pnlTempo)
        Me.Controls.Add(Me.pnlSolo)
        Me.Controls.Add(Me.lblTempo)
        Me.Controls.Add(Me.lblBeat)
        Me.Controls.Add(Me.lblBars)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmControl"
        Me.pnlSolo.ResumeLayout(False)
        Me.pnlTempo.ResumeLayout(False)
        CType(Me.trbTempo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInstruments.ResumeLayout(False)
        CType(Me.nudProgramChange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudChordAssistant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCorrection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TimerPlay As System.Windows.Forms.Timer
    Friend WithEvents lblTempo As System.Windows.Forms.Label
    Friend WithEvents TimerIndicator As System.Windows.Forms.Timer
    Friend WithEvents lblBars As System.Windows.Forms.Label
    Friend WithEvents lblBeat As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSolo1 As System.Windows.Forms.Button
    Friend WithEvents btnSolo2 As System.Windows.Forms.Button
    Friend WithEvents btnSolo3 As System.Windows.Forms.Button
    Friend WithEvents btnSolo4 As System.Windows.Forms.Button
    Friend WithEvents pnlSolo As System.Windows.Forms.Panel
    Friend WithEvents pnlTempo As System.Windows.Forms.Panel
    Friend WithEvents trbTempo As System.Windows.Forms.TrackBar
    Friend WithEvents pnlInstruments As System.Windows.Forms.Panel
    Friend WithEvents nudProgramChange As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbInst As System.Windows.Forms.ComboBox
    Friend WithEvents btnFast As System.Windows.Forms.Button
    Friend WithEvents btnSlow As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudChordAssistant As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudCorrection As System.Windows.Forms.NumericUpDown
    Friend WithEvents TimerOneNote As System.Windows.Forms.Timer
End Class
