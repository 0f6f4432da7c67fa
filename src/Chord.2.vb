Partial Public Class Chord

    Public Sub InitChordCollection(ByVal flag As Short)

        ' Flag 0 clears both lists, 1 only the major list, 2 only the minor list; any other value
        ' leaves both unchanged.
        Select Case flag
            Case 0
                colChordsMJ.Clear()
                colChordsMn.Clear()
            Case 1
                colChordsMJ.Clear()
            Case 2
                colChordsMn.Clear()
        End Select
    End Sub

    Public Function GetChord(ByVal ChordIndex As String) As Chord
        ' Codes above 1000 are looked up in the minor list and all others in the major list. The
        ' string is used as a collection key, not a position, and must parse as a whole number or
        ' CInt throws.
        If CInt(ChordIndex) > 1000 Then
            Return colChordsMn(ChordIndex)
        Else
            Return colChordsMJ(ChordIndex)
        End If
    End Function

    ''' <summary>
    ''' Index is a 1-based position in the list chosen by the area's key, so the valid range is 1 to
    ''' ChordCount(Area).
    ''' </summary>
    Public Function GetChord(ByVal Index As Integer, ByVal Area As Integer) As Chord
        If Score.IsMinor(Area) Then
            Return colChordsMn(Index)
        Else
            Return colChordsMJ(Index)
        End If
    End Function

    Public Function GetChord(ByVal Index As Integer, ByVal IsMinor As Boolean) As Chord
        If IsMinor Then
            Return colChordsMn(Index)
        Else
            Return colChordsMJ(Index)
        End If
    End Function

    Public Function ChordCount(ByVal Area As Integer) As Integer
        If Score.IsMinor(Area) Then
            Return colChordsMn.Count
        Else
            Return colChordsMJ.Count
        End If
    End Function
    Public Function ChordCount(ByVal IsMinor As Boolean) As Integer
        If IsMinor Then
            Return colChordsMn.Count
        Else
            Return colChordsMJ.Count
        End If
    End Function
    ''' <summary>
    ''' Maps a 1-based position in the area's list to that chord's Index value.
    ''' </summary>
    Public Function ChordIndex(ByVal Index As Integer, ByVal Area As Integer) As String
        If Score.IsMinor(Area) Then
            Return colChordsMn(Index).Index
        Else
            Return colChordsMJ(Index).Index
        End If

    End Function


End Class
Partial Public Class Chord
    Public Function Load(ByVal Index As Integer, ByVal Enabled As Integer) As Boolean
        Return False
    End Function
End Class
