' Sets the indicator size before the designer builds the form's controls, and shows status text in
' a chosen color with an optional beep.
#Region " Imports "

Imports System.Management
Imports System.Threading
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO.Ports
Imports System.Drawing.Printing


#End Region

Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

#Region " Global/ InitializeComponent "

    Public Sub New()

        IndicatorWidth = 180
        IndicatorHeight = 42

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Methods "


    ''' <summary>
    ''' Only the label's text color changes; a beep, when asked for, follows the new text.
    ''' </summary>
    Public Sub Message(ByVal Message As String, ByVal Color As Color, ByVal IsBeep As Boolean)
        lblMessage.ForeColor = Color
        lblMessage.Text = Message
        If IsBeep Then
            Call Beep()
        End If
    End Sub


#End Region

End Class
