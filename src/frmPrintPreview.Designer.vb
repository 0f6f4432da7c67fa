<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPreview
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintPreview))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PageSetToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.lblPaperSizeToolStrip = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ReductionToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.HeaderToolStripLabel = New System.Windows.Forms.ToolStripLabel
        Me.HeaderToolStripTextBox = New System.Windows.Forms.ToolStripTextBox
        Me.FooterToolStripLabel = New System.Windows.Forms.ToolStripLabel
        Me.FooterToolStripTextBox = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ReDrawToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.pnlPrint = New System.Windows.Forms.Panel
        Me.picPrint = New System.Windows.Forms.PictureBox
        Me.pnlBase = New System.Windows.Forms.Panel
        Me.nWidthToolStripTextBox = New System.Windows.Forms.ToolStripTextBox
        Me.nWidthToolStripLabel = New System.Windows.Forms.ToolStripLabel
        Me.ToolStrip1.SuspendLayout()
        Me.pnlPrint.SuspendLayout()
        CType(Me.picPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBase.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintToolStripButton, Me.PageSetToolStripButton, Me.lblPaperSizeToolStrip, Me.ToolStripSeparator2, Me.ReductionToolStripButton, Me.ToolStripSeparator1, Me.nWidthToolStripLabel, Me.nWidthToolStripTextBox, Me.HeaderToolStripLabel, Me.HeaderToolStripTextBox, Me.FooterToolStripLabel, Me.FooterToolStripTextBox, Me.ToolStripSeparator3, Me.ReDrawToolStripButton, Me.ToolStripSeparator4, Me.CloseToolStripButton, Me.ToolStripSeparator5})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(677, 31)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = My.Resources.Resources.Print
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(28, 28)
        Me.PrintToolStripButton.Text = "ToolStripButton1"
        Me.PrintToolStripButton.ToolTipText = "Print"
        '
        'PageSetToolStripButton
        '
        Me.PageSetToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PageSetToolStripButton.Image = My.Resources.Resources.PageSetup0915
        Me.PageSetToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PageSetToolStripButton.Name = "PageSetToolStripButton"
        Me.PageSetToolStripButton.Size = New System.Drawing.Size(28, 28)
        Me.PageSetToolStripButton.Text = "ToolStripButton1"
        '
        'lblPaperSizeToolStrip
        '
        Me.lblPaperSizeToolStrip.AutoSize = False
        Me.lblPaperSizeToolStrip.Name = "lblPaperSizeToolStrip"
        Me.lblPaperSizeToolStrip.Size = New System.Drawing.Size(120, 28)
        Me.lblPaperSizeToolStrip.Text = "PaperSize"
        Me.lblPaperSizeToolStrip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'ReductionToolStripButton
        '
        Me.ReductionToolStripButton.CheckOnClick = True
        Me.ReductionToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ReductionToolStripButton.Image = My.Resources.Resources.Reduction1
        Me.ReductionToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReductionToolStripButton.Name = "ReductionToolStripButton"
        Me.ReductionToolStripButton.Size = New System.Drawing.Size(28, 28)
        Me.ReductionToolStripButton.Text = "Reduction"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'HeaderToolStripLabel
        '
        Me.HeaderToolStripLabel.Name = "HeaderToolStripLabel"
        Me.HeaderToolStripLabel.Size = New System.Drawing.Size(73, 28)
        Me.HeaderToolStripLabel.Text = "Header(mm)"
        '
        'HeaderToolStripTextBox
        '
        Me.HeaderToolStripTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HeaderToolStripTextBox.MaxLength = 2
        Me.HeaderToolStripTextBox.Name = "HeaderToolStripTextBox"
        Me.HeaderToolStripTextBox.Size = New System.Drawing.Size(30, 31)
        Me.HeaderToolStripTextBox.Text = "00"
        Me.HeaderToolStripTextBox.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FooterToolStripLabel
        '
        Me.FooterToolStripLabel.Name = "FooterToolStripLabel"
        Me.FooterToolStripLabel.Size = New System.Drawing.Size(69, 28)
        Me.FooterToolStripLabel.Text = "Footer(mm)"
        '
        'FooterToolStripTextBox
        '
        Me.FooterToolStripTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FooterToolStripTextBox.MaxLength = 2
        Me.FooterToolStripTextBox.Name = "FooterToolStripTextBox"
        Me.FooterToolStripTextBox.Size = New System.Drawing.Size(30, 31)
        Me.FooterToolStripTextBox.Text = "00"
        Me.FooterToolStripTextBox.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'ReDrawToolStripButton
        '
        Me.ReDrawToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ReDrawToolStripButton.Image = My.Resources.Resources.Refresh
        Me.ReDrawToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReDrawToolStripButton.Name = "ReDrawToolStripButton"
        Me.ReDrawToolStripButton.Size = New System.Drawing.Size(28, 28)
        Me.ReDrawToolStripButton.Text = "ReDraw"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'CloseToolStripButton
        '
        Me.CloseToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CloseToolStripButton.Image = CType(resources.GetObject("CloseToolStripButton.Image"), System.Drawing.Image)
        Me.CloseToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CloseToolStripButton.Name = "CloseToolStripButton"
        Me.CloseToolStripButton.Size = New System.Drawing.Size(28, 28)
        Me.CloseToolStripButton.Text = "Close"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 31)
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'pnlPrint
        '
        Me.pnlPrint.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlPrint.Controls.Add(Me.picPrint)
        Me.pnlPrint.Location = New System.Drawing.Point(3, 3)
        Me.pnlPrint.Name = "pnlPrint"
        Me.pnlPrint.Size = New System.Drawing.Size(450, 481)
        Me.pnlPrint.TabIndex = 4
        '
        'picPrint
        '
        Me.picPrint.BackColor = System.Drawing.Color.White
        Me.picPrint.Location = New System.Drawing.Point(0, 0)
        Me.picPrint.Name = "picPrint"
        Me.picPrint.Size = New System.Drawing.Size(426, 478)
        Me.picPrint.TabIndex = 2
        Me.picPrint.TabStop = False
        Me.picPrint.Visible = False
        '
        'pnlBase
        '
        Me.pnlBase.AutoScroll = True
        Me.pnlBase.BackColor = System.Drawing.SystemColors.Info
        Me.pnlBase.Controls.Add(Me.pnlPrint)
        Me.pnlBase.Location = New System.Drawing.Point(0, 34)
        Me.pnlBase.Name = "pnlBase"
        Me.pnlBase.Size = New System.Drawing.Size(488, 511)
        Me.pnlBase.TabIndex = 5
        '
        'nWidthToolStripTextBox
        '
        Me.nWidthToolStripTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.nWidthToolStripTextBox.MaxLength = 2
        Me.nWidthToolStripTextBox.Name = "nWidthToolStripTextBox"
        Me.nWidthToolStripTextBox.Size = New System.Drawing.Size(30, 31)
        Me.nWidthToolStripTextBox.Text = "00"
        Me.nWidthToolStripTextBox.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nWidthToolStripLabel
        '
        Me.nWidthToolStripLabel.Name = "nWidthToolStripLabel"
        Me.nWidthToolStripLabel.Size = New System.Drawing.Size(65, 28)
        Me.nWidthToolStripLabel.Text = "NoteWidth"
        '
        'frmPrintPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 582)
        Me.Controls.Add(Me.pnlBase)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPrintPreview"
        Me.ShowIcon = False
        Me.Text = "PrintPreview"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlPrint.ResumeLayout(False)
        CType(Me.picPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBase.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PageSetToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents lblPaperSizeToolStrip As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ReductionToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlPrint As System.Windows.Forms.Panel
    Friend WithEvents picPrint As System.Windows.Forms.PictureBox
    Friend WithEvents pnlBase As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HeaderToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents HeaderToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FooterToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents FooterToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReDrawToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents nWidthToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents nWidthToolStripTextBox As System.Windows.Forms.ToolStripTextBox
End Class
