Public Class frmMessage
    Inherits System.Windows.Forms.Form
    Public Function StringWord(ByVal Index As Integer) As String
        Return ""
    End Function
    Public Function StringDisplay(ByVal Index As Integer) As String
        Return ""
    End Function
    Public Function ChordName(ByVal ChordIndex As Integer) As String
        Return ""
    End Function
    Public Function Advice(ByVal Index As Integer) As String
        Return ""
    End Function
    Public Sub ReMake_Message()
    End Sub
    Public Sub Display_Correct(ByVal Index As Integer)
    End Sub
    Public Sub Clear_Correct(ByVal Flag As Boolean)
    End Sub
    Public ReadOnly Property CorrectCount() As Integer
        Get
            Return 0
        End Get
    End Property
End Class
