''' <summary>
''' Help > About: the program's title, version and copyright, read from the assembly
''' (My.Application.Info).
''' </summary>
Public Class AboutBox1
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button

    Public Sub New()
        lblInfo = New System.Windows.Forms.Label
        OKButton = New System.Windows.Forms.Button
        With My.Application.Info
            Me.Text = .Title
            lblInfo.Text = .ProductName & vbCrLf & "Version " & .Version.ToString & vbCrLf & .Copyright & vbCrLf & .CompanyName
        End With
        lblInfo.Location = New System.Drawing.Point(12, 12)
        lblInfo.Size = New System.Drawing.Size(300, 70)
        OKButton.Text = "OK"
        ' When the form is shown modally, clicking OK closes it and returns DialogResult.OK;
        ' AcceptButton below lets Enter do the same.
        OKButton.DialogResult = System.Windows.Forms.DialogResult.OK
        OKButton.Location = New System.Drawing.Point(237, 90)
        Me.Controls.Add(lblInfo)
        Me.Controls.Add(OKButton)
        Me.AcceptButton = OKButton
        ' With the button's default 75x23 size, it ends at 312, 113, leaving a 12 px margin
        ' matching the label's.
        Me.ClientSize = New System.Drawing.Size(324, 125)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub
End Class
