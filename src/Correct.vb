Public Class Correct
    Public Index As Integer
    Public Area1 As Integer
    Public Area2 As Integer
    Public Enabled As Boolean
    Public Rule As Short
    Public Voice1 As Short
    Public Voice2 As Short
    Public Function CheckChord(ByVal ChordIndex As Integer, ByVal Area As Integer) As Integer
        Return 0
    End Function
    Public Function GetAreaChordCollection(ByVal Area As Integer, ByVal BSS As Short) As Collection
        Return New Collection
    End Function
    Public Function ChordSequence(ByVal PreChordIndex As Integer, ByVal ChordIndex As Integer, ByVal PreArea As Integer, ByVal Area As Integer, ByVal PreBar As Integer, ByVal Bar As Integer, ByVal PreBeat As Integer, ByVal Beat As Integer) As Short
        Return 0
    End Function
    Public Function GetNotePitch(ByVal Area As Integer, ByVal Voice As Short, ByVal Flag As Boolean) As Short
        Return 0
    End Function
    Public Sub Correct_All(ByVal Flag As Boolean)
    End Sub
    Public Sub Correct_Area(ByVal Area As Integer)
    End Sub
End Class
