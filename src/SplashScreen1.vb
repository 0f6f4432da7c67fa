''' <summary>
''' Start-up status form. frmBase_Load only hands it the status text; it is never shown.
''' </summary>
Public Class SplashScreen1
    Inherits System.Windows.Forms.Form

    Public Sub Init(ByVal Status As String)
        Me.Text = Status
    End Sub
End Class
