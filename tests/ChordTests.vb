''' <summary>
''' Tests of Chord.Load. They share Module1 state (cChord, the key tables), so they run in the
''' "Module1" collection, never beside other tests touching it.
''' </summary>
<Collection("Module1")>
Public Class ChordTests
    ''' <summary>
    ''' dlgNew's load sequence in a major key for the ticked tags 31 (V7) and 231 (V of IV, a
    ''' minor-key chord only): each chord goes into the list of its mode, an index that is no
    ''' chord returns False and adds nothing, and the repeat loads do not throw.
    ''' </summary>
    <Fact>
    Public Sub LoadFillsTheListOfEachMode()
        Dim Chords As New Chord
        For Each Tag As Integer In {31, 231}
            Chords.Load(Tag, 1) : Chords.Load(Tag + 1000, 0) : Chords.Load(Tag, 0)
        Next
        Assert.False(Chords.Load(61, 1))

        Assert.Equal(1, Chords.ChordCount(False))
        Assert.Equal(2, Chords.ChordCount(True))
        Dim V7 As Chord = Chords.GetChord("31")
        Assert.True(V7.Enabled)
        Assert.False(Chords.GetChord("1031").Enabled)
        Dim Notes As New List(Of Integer)
        For K As Short = 0 To 8 : Notes.Add(CInt(V7(K))) : Next
        Assert.Equal({7, 7, -1, 11, -1, 2, -1, 5, -1}, Notes)
    End Sub

    ''' <summary>
    ''' The chord pane spells each note through GetPosition from the chord's Note and Position:
    ''' V7 in C major, V of V in A major (sharps) and the Neapolitan in B-flat minor (flats).
    ''' The shared key tables and voice range are put back afterwards.
    ''' </summary>
    <Fact>
    Public Sub GetPositionSpellsTheChordNotes()
        Dim SavedScore As ScorePreset = Score, SavedTonality() As Short = ArrayTonality
        Dim SavedModTonality() As Short = CType(ArrayModTonality.Clone, Short())
        Try
            Score.RangeTnrH = 127
            ReDim ArrayTonality(60)
            Assert.Equal("G B D F", Spell(31, 0, False, {55, 59, 62, 65}))
            Assert.Equal("B D# F# A", Spell(111, 3, False, {47, 51, 54, 57}))
            Assert.Equal("Cb Eb Gb", Spell(1311, -5, True, {47, 51, 54}))
        Finally
            Score = SavedScore : ArrayTonality = SavedTonality : ArrayModTonality = SavedModTonality
        End Try
    End Sub

    Private Function Spell(ByVal Index As Integer, ByVal Tonality As Short, ByVal IsMinor As Boolean, ByVal Pitches() As Integer) As String
        Dim Natural() As Integer = {0, 2, 4, 5, 7, 9, 11}
        Dim Names As New List(Of String)
        cChord.Load(Index, 0)
        BuildTonality(Tonality, False)
        For Each Pitch As Short In Pitches
            Dim Letter As Integer = CInt(GetPosition(Pitch, 1, Tonality, IsMinor, Index).Substring(1)) Mod 7
            Dim Accidental As Integer = (Pitch Mod 12 - Natural(Letter) + 18) Mod 12 - 6
            Names.Add("CDEFGAB".Substring(Letter, 1) & New String(If(Accidental > 0, "#"c, "b"c), Math.Abs(Accidental)))
        Next
        Return String.Join(" ", Names)
    End Function
End Class
