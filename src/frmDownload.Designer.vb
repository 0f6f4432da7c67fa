<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownload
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
        Me.ProBar = New System.Windows.Forms.ProgressBar()
        Me.lblPro = New System.Windows.Forms.Label()
        Me.btnDL = New System.Windows.Forms.Button()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.grpSelect = New System.Windows.Forms.GroupBox()
        Me.rbtSample = New System.Windows.Forms.RadioButton()
        Me.rbtAll = New System.Windows.Forms.RadioButton()
        Me.grpSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProBar
        '
        Me.ProBar.Location = New System.Drawing.Point(42, 92)
        Me.ProBar.Name = "ProBar"
        Me.ProBar.Size = New System.Drawing.Size(428, 18)
        Me.ProBar.TabIndex = 0
        '
        'lblPro
        '
        Me.lblPro.Location = New System.Drawing.Point(40, 77)
        Me.lblPro.Name = "lblPro"
        Me.lblPro.Size = New System.Drawing.Size(476, 12)
        Me.lblPro.TabIndex = 1
        '
        'btnDL
        '
        Me.btnDL.Location = New System.Drawing.Point(180, 143)
        Me.btnDL.Name = "btnDL"
        Me.btnDL.Size = New System.Drawing.Size(129, 27)
        Me.btnDL.TabIndex = 2
        Me.btnDL.Text = "Download"
        Me.btnDL.UseVisualStyleBackColor = True
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'grpSelect
        '
        Me.grpSelect.Controls.Add(Me.rbtSample)
        Me.grpSelect.Controls.Add(Me.rbtAll)
        Me.grpSelect.Location = New System.Drawing.Point(115, 21)
        Me.grpSelect.Name = "grpSelect"
        Me.grpSelect.Size = New System.Drawing.Size(278, 53)
        Me.grpSelect.TabIndex = 3
        Me.grpSelect.TabStop = False
        Me.grpSelect.Text = "Download exercises"
        Me.grpSelect.Visible = False
        '
        'rbtSample
        '
        Me.rbtSample.AutoSize = True
        Me.rbtSample.Location = New System.Drawing.Point(170, 18)
        Me.rbtSample.Name = "rbtSample"
        Me.rbtSample.Size = New System.Drawing.Size(85, 16)
        Me.rbtSample.TabIndex = 1
        Me.rbtSample.TabStop = True
        Me.rbtSample.Text = "Sample only"
        Me.rbtSample.UseVisualStyleBackColor = True
        '
        'rbtAll
        '
        Me.rbtAll.AutoSize = True
        Me.rbtAll.Location = New System.Drawing.Point(29, 18)
        Me.rbtAll.Name = "rbtAll"
        Me.rbtAll.Size = New System.Drawing.Size(90, 16)
        Me.rbtAll.TabIndex = 0
        Me.rbtAll.TabStop = True
        Me.rbtAll.Text = "All exercises"
        Me.rbtAll.UseVisualStyleBackColor = True
        '
        'frmDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(528, 200)
        Me.Controls.Add(Me.grpSelect)
        Me.Controls.Add(Me.btnDL)
        Me.Controls.Add(Me.lblPro)
        Me.Controls.Add(Me.ProBar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDownload"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmDownload"
        Me.grpSelect.ResumeLayout(False)
        Me.grpSelect.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPro As System.Windows.Forms.Label
    Friend WithEvents btnDL As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents rbtSample As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAll As System.Windows.Forms.RadioButton
End Class
