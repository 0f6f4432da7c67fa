''' <summary>
''' The start guide: how an exercise is worked. Shown after start (unless Options switch it off,
''' User.NoStartUp / User.NoHowToDisplay) and from the How-to button.
''' </summary>
Public Class frmStart
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblGuide As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button

    ''' <summary>
    ''' The controls are created and laid out here in code, so the fields must be assigned before
    ''' any property is set on them.
    ''' </summary>
    Public Sub New()
        lblGuide = New System.Windows.Forms.Label
        btnClose = New System.Windows.Forms.Button
        ' The form's font is set before the controls are added, so the label and button inherit
        ' it.
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text = "はじめに"
        lblGuide.Text = "1. 右のフォルダーパネルから課題を選んで開きます。" & vbCrLf & _
                        "2. 楽譜をクリックして音符を入力します（ソプラノ・アルト・テナー・バス）。" & vbCrLf & _
                        "3. 各拍のコードラベルをクリックして和音を選びます。" & vbCrLf & _
                        "4. 再生ボタンで聴き、「添削」で誤りを確かめます（F9 で順に表示）。" & vbCrLf & _
                        "5. 名前を付けて保存すると解答が採点されます。" & vbCrLf & vbCrLf & _
                        "この案内はオプションで表示しないようにできます。"
        lblGuide.Location = New System.Drawing.Point(12, 12)
        lblGuide.Size = New System.Drawing.Size(460, 120)
        btnClose.Text = "閉じる"
        ' When the guide is shown with ShowDialog, this closes it and returns OK even without the
        ' Click handler.
        btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        btnClose.Location = New System.Drawing.Point(397, 140)
        Me.Controls.Add(lblGuide)
        Me.Controls.Add(btnClose)
        Me.AcceptButton = btnClose
        ' 484 × 175 leaves a 12-pixel margin around the 460-wide label (12 + 460 + 12) and room
        ' for the button at y = 140.
        Me.ClientSize = New System.Drawing.Size(484, 175)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closing here also covers the guide when it is shown modelessly, where DialogResult alone
        ' would not close it.
        Me.Close()
    End Sub
End Class
