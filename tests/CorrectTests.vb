''' <summary>
''' Tests of the harmony checker. Each test writes a short exercise, opens it the way the program
''' does and reads colCorrect.
''' </summary>
<Collection("Module1")>
Public Class CorrectTests

    ''' <summary>
    ''' Writes Passage as an exercise file in the layout of shared/tools/gen_hmn.py (C major, 4/4,
    ''' one area per beat, whole bars, Sample flag set, chords 1-5, 11-14, 21-23 and 31-34) and
    ''' opens it with fIO.OpenFiles. Areas are separated by ",", each "-" (no note) or the MIDI
    ''' pitches of bass, tenor, alto and soprano (0 = rest), optionally followed by "=chord" (the
    ''' chosen chord) and "h" (half cadence). Options names the correction options checked.
    ''' </summary>
    Private Shared Sub Build(ByVal Passage As String, Optional ByVal Options As String = "")
        Dim Areas() As String = Passage.Split(","c)
        Dim n As Integer = ((Areas.Length + 3) \ 4) * 4
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "dth-correct.hmn")
        Using W As New BinaryWriter(File.Create(FileName))
            Dim S = Sub(Text As String)
                        W.Write(CShort(Text.Length))
                        W.Write(Text.ToCharArray)
                    End Sub
            Dim I2 = Sub(Value As Integer) W.Write(CShort(Value))
            Dim B = Sub(Value As Boolean) W.Write(CShort(If(Value, -1, 0)))
            Dim A = Sub(Value As Integer)
                        I2(1) : W.Write(n + 1) : W.Write(0)
                        For i As Integer = 0 To n : I2(Value) : Next
                    End Sub
            S("DeskTopHarmony") : W.Write(2) : W.Write(1)
            S("") : I2(0) : W.Write(n) : W.Write(n \ 4) : I2(3) : S("") : I2(2) : I2(0) : S("Correct.hmn") : S("") : W.Write(0)
            S("OKEDAWAY") : I2(0) : A(0) : B(True) : A(0) : B(True) : I2(0) : S("")
            For Each Range As Integer In {81, 60, 74, 55, 69, 48, 62, 41} : I2(Range) : Next
            I2(1) : I2(100) : I2(4) : I2(4) : S("Correct") : A(0) : I2(1) : W.Write(0) : W.Write(0)
            I2(0) : I2(0) : W.Write(0) : W.Write(0) : W.Write(0!) : W.Write(0!) : S("") : S("") : B(False) : B(False)
            W.Write(n)
            Dim Notes As New List(Of Integer())   ' area, voice, pitch
            For Area As Integer = 1 To n
                Dim Parts() As String = If(Area > Areas.Length, "-", Areas(Area - 1)).Trim.Split(" "c)
                Dim ChordIndex As Integer = 0
                For Each Part As String In Parts.Skip(4)
                    If Part.StartsWith("=") Then ChordIndex = CInt(Part.Substring(1))
                Next
                W.Write(Area) : W.Write(ChordIndex) : B(True) : W.Write(0) : W.Write(1) : W.Write(0) : S("")
                B(Parts.Contains("h")) : W.Write(0) : S("") : W.Write(0!) : B(False)
                If Parts(0) <> "-" Then
                    For Voice As Integer = 1 To 4
                        Notes.Add({Area, Voice, CInt(Parts(Voice - 1))})
                    Next
                End If
            Next
            Dim Chords() As Integer = {1, 2, 3, 4, 5, 11, 12, 13, 14, 21, 22, 23, 31, 32, 33, 34}
            W.Write(Chords.Length)
            For Each ChordIndex As Integer In Chords : W.Write(ChordIndex) : Next
            W.Write(Notes.Count)
            For Index As Integer = 1 To Notes.Count
                Dim Area As Integer = Notes(Index - 1)(0), Voice As Integer = Notes(Index - 1)(1), Pitch As Integer = Notes(Index - 1)(2)
                ' Staff position: C3 is 14, one step per white key; a rest sits at its voice's place.
                Dim Position As Integer = If(Pitch = 0, {0, 9, 17, 31, 48}(Voice), (Pitch \ 12 - 2) * 7 + {0, 0, 1, 1, 2, 3, 3, 4, 4, 5, 5, 6}(Pitch Mod 12))
                Dim Glyph As String = If(Pitch = 0, "Y", If(Voice Mod 2 = 1, "Q", "q"))
                W.Write(Area) : I2((Area - 1) Mod 4 + 1) : W.Write((Area - 1) \ 4 + 1) : I2((Area - 1) Mod 4 + 1) : I2(0) : W.Write(0.25!)
                B(True) : B(True) : W.Write(0!) : W.Write(Index) : W.Write(0) : W.Write(0) : W.Write(0) : I2(0) : W.Write(0!) : W.Write(0!)
                B(False) : S(Glyph) : I2(Pitch) : I2(Position) : W.Write(0!) : W.Write(1) : S("") : W.Write(0) : W.Write(0) : B(True)
                I2(Voice) : W.Write(0) : W.Write(0) : W.Write(0!) : W.Write(0!) : S("") : S("") : B(False) : B(False)
            Next
            W.Write(0) : W.Write(0)
        End Using
        fIO.OpenFiles(FileName)
        colCorrect.Clear()
        UserPlus.CrossNote = Options.Contains("Cross")
        UserPlus.OverInterval = Options.Contains("Over")
        UserPlus.w35Note = Options.Contains("w35")
        UserPlus.Chord6to1 = Options.Contains("6to1")
        UserPlus.Limit56Down = Options.Contains("56")
    End Sub

    Private Shared Function Items() As List(Of Correct)
        Return colCorrect.Cast(Of Correct).ToList
    End Function

    <Fact>
    Public Sub CorrectAllListsFifthsAndCrossedVoicesAtTheirAreas()
        ' I - II with fifths between bass and tenor, then V with the tenor above the alto.
        Build("48 55 64 72,50 57 65 69,43 67 62 71")
        cCorrect.Correct_All(True)
        Dim List As List(Of Correct) = Items()
        Assert.Equal(2, List.Count)
        Assert.Equal({8, 1, 2, 1, 2}, {List(0).Rule, List(0).Area1, List(0).Area2, List(0).Voice1, List(0).Voice2})
        Assert.Equal({10, 3, 3, 2, 3}, {List(1).Rule, List(1).Area1, List(1).Area2, List(1).Voice1, List(1).Voice2})
        Assert.True(List(0).Enabled)
        Assert.Same(List(1), colCorrect(CStr(List(1).Index)))
    End Sub

    <Fact>
    Public Sub CorrectAreaDropsAMendedFaultAndKeepsTheOthers()
        Build("48 55 64 72,50 57 65 69,43 67 62 71", "w35")
        cCorrect.Correct_All(True)
        ' The tenor of area 2 moves from A3 to F3 (doubling the third, allowed here): no more
        ' fifths with the bass.
        cNote.PitchNumber(CurrentAreaVoiceIndex(2, 2)) = 53
        cCorrect.Correct_Area(2)
        Assert.Equal({10}, Items.Select(Function(Item) CInt(Item.Rule)))
    End Sub

    <Fact>
    Public Sub CheckChordPrefersTheChosenChordWhenItFits()
        Build("43 59 62 67,48 55 64 72 =4,48 55 64 0,0 0 0 0")
        Assert.Equal(31, cCorrect.CheckChord(31, 1))   ' G B D G fits V7 as well as V
        Assert.Equal(4, cCorrect.CheckChord(0, 1))     ' nothing chosen: the first that fits
        Assert.Equal(1, cCorrect.CheckChord(4, 2))     ' V does not fit C E G C
        Assert.Equal(0, cCorrect.CheckChord(0, 3))     ' soprano rest
        Assert.Equal(0, cCorrect.CheckChord(0, 4))     ' four rests
    End Sub

    <Fact>
    Public Sub AreaChordCollectionFiltersByTheGivenPart()
        Build("48 50 65 71")   ' C D F B: no chord holds all four
        Dim Indexes = Function(BSS As Short) cCorrect.GetAreaChordCollection(1, BSS).Cast(Of Chord).Select(Function(c) c.Index).ToArray
        Assert.Equal({"1", "22"}, Indexes(1))   ' bass C
        Assert.Equal({"4", "14", "23", "31", "32", "33", "34"}, Indexes(4))   ' soprano B
        Assert.Empty(Indexes(0))
        Assert.Equal(0, cCorrect.GetAreaChordCollection(0, 0).Count)
    End Sub

    <Theory>
    <InlineData(1, "", "48 55 64 72 =4", 1, 1, True)>
    <InlineData(1, "", "48 55 64 72 =1", 1, 1, False)>
    <InlineData(2, "", "48 50 65 71", 1, 1, True)>
    <InlineData(2, "", "48 55 64 72", 1, 1, False)>
    <InlineData(3, "", "43 59 62 67,41 57 65 72", 1, 2, True)>
    <InlineData(3, "", "41 57 65 72,43 59 62 67", 1, 2, False)>
    <InlineData(3, "", "43 59 62 67 h,41 57 65 72", 1, 2, False)>
    <InlineData(4, "", "-,-,-,48 55 64 72,48 52 67 72", 4, 5, True)>
    <InlineData(4, "", "48 55 64 72,-,-,-,48 52 67 72", 1, 5, False)>
    <InlineData(5, "", "48 55 64 72 h", 1, 1, True)>
    <InlineData(5, "", "43 59 62 67 =4 h", 1, 1, False)>
    <InlineData(6, "", "45 57 64 72,48 55 64 72", 1, 2, True)>
    <InlineData(6, "6to1", "45 57 64 72,48 55 64 72", 1, 2, False)>
    <InlineData(7, "", "43 59 62 71", 1, 1, True)>
    <InlineData(7, "", "43 59 62 67", 1, 1, False)>
    <InlineData(8, "", "48 55 64 72,50 57 65 69", 1, 2, True)>
    <InlineData(8, "", "48 55 64 72,53 57 65 72", 1, 2, False)>
    <InlineData(9, "", "48 55 64 72,53 57 65 77", 1, 2, True)>
    <InlineData(9, "", "48 55 64 72,48 55 64 72", 1, 2, False)>
    <InlineData(10, "", "48 67 64 72", 1, 1, True)>
    <InlineData(10, "", "48 55 64 72", 1, 1, False)>
    <InlineData(10, "Cross", "48 67 64 72", 1, 1, False)>
    <InlineData(11, "", "48 55 64 79", 1, 1, True)>
    <InlineData(11, "", "48 55 64 72", 1, 1, False)>
    <InlineData(11, "Over", "48 55 64 79", 1, 1, False)>
    <InlineData(12, "", "48 64 67 76", 1, 1, True)>
    <InlineData(12, "", "48 55 64 72", 1, 1, False)>
    <InlineData(12, "w35", "48 64 67 76", 1, 1, False)>
    <InlineData(13, "", "43 59 62 67,45 57 64 72", 1, 2, True)>
    <InlineData(13, "", "43 59 62 67,45 60 64 69", 1, 2, False)>
    <InlineData(13, "56", "43 59 62 67,45 57 64 72", 1, 2, False)>
    Public Sub RuleFiresOnlyOnItsFault(ByVal Rule As Short, ByVal Options As String, ByVal Passage As String, ByVal Area1 As Integer, ByVal Area2 As Integer, ByVal Fires As Boolean)
        Build(Passage, Options)
        cCorrect.Correct_All(True)
        Assert.Equal(Fires, Items.Any(Function(Item) Item.Rule = Rule AndAlso Item.Area1 = Area1 AndAlso Item.Area2 = Area2))
    End Sub

End Class
