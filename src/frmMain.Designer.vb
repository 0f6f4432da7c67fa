<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BreakContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TimerCorrect = New System.Windows.Forms.Timer(Me.components)
        Me.picScore = New System.Windows.Forms.PictureBox()
        CType(Me.picScore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BreakContextMenuStrip
        '
        Me.BreakContextMenuStrip.Name = "BreakContextMenuStrip"
        Me.BreakContextMenuStrip.Size = New System.Drawing.Size(61, 4)
        '
        'TimerCorrect
        '
        Me.TimerCorrect.Interval = 1000
        '
        'picScore
        '
        Me.picScore.BackColor = System.Drawing.Color.Transparent
        Me.picScore.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picScore.Location = New System.Drawing.Point(41, 49)
        Me.picScore.Name = "picScore"
        Me.picScore.Size = New System.Drawing.Size(545, 352)
        Me.picScore.TabIndex = 8
        Me.picScore.TabStop = False
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(598, 434)
        Me.ControlBox = False
        Me.Controls.Add(Me.picScore)
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.ShowIcon = False
        CType(Me.picScore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picScore As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BreakContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TimerCorrect As System.Windows.Forms.Timer
    Private WithEvents ChordBox As System.Windows.Forms.ComboBox
    Private WithEvents ChordLabel As System.Windows.Forms.Label

End Class
