''' <summary>
''' The harmony checker. Module1's cCorrect is the engine; every item in colCorrect is also a
''' Correct and records one fault: the rule broken, the areas Area1..Area2 it covers and the voices
''' involved. Index is the item's serial from MaxCorrectIndex and its key in colCorrect; the engine
''' itself takes none. Nothing here runs at construction, because cCorrect is created before Score,
''' cChord and the notes exist.
''' Rule codes (fMessage words rule r by StringWord(350 + r)): 1 chosen chord does not fit,
''' 2 no chord fits, 3 forbidden progression, 4 progression against the metre, 5 half cadence not
''' on V, 6 VI to I, 7 doubled leading tone, 8 consecutive fifths, 9 consecutive octaves, 10 crossed
''' voices, 11 upper voices more than an octave apart, 12 doubled third, 13 leading tone of V not
''' rising to the tonic in V to VI. Each correction option of the Options dialog, when checked,
''' allows what its rule forbids: Cross Note 10, Over Interval 11, w35Note 12, 56Limit 13 and
''' VI to I 6. The Cross Note box is hidden, so crossed voices are always reported.
''' </summary>
Public Class Correct
    Public Index As Integer
    Public Area1 As Integer
    Public Area2 As Integer
    Public Enabled As Boolean
    Public Rule As Short
    Public Voice1 As Short
    Public Voice2 As Short

#Region " Chords "

    ''' <summary>
    ''' The chord the area's four notes make: ChordIndex when it is in the area's list and fits,
    ''' else the first chord of the list that fits, 0 when none does or the area does not hold four
    ''' pitched voices. Fitting is matched as ChordBuild draws it: the bass on Note(0), the other
    ''' voices on any of Note(1..8).
    ''' </summary>
    Public Function CheckChord(ByVal ChordIndex As Integer, ByVal Area As Integer) As Integer
        Dim First As Integer
        If Area < 1 Or Area > Score.AreaCount Then Return 0
        If CurrentArea(Area, "PitchNoteCount") < 4 Then Return 0
        For i As Integer = 1 To cChord.ChordCount(Area)
            Dim Chord As Chord = cChord.GetChord(i, Area)
            If ChordFits(Chord, Area, 0) Then
                If CInt(Chord.Index) = ChordIndex Then Return ChordIndex
                If First = 0 Then First = CInt(Chord.Index)
            End If
        Next
        Return First
    End Function

    ''' <summary>
    ''' The chords of the area's list that its notes allow, in list order. BSS is the part given in
    ''' the exercise (0 none, 1 bass, 4 soprano): with 1 or 4 only that voice filters, so a wrong
    ''' note of the student does not hide the right chord; with 0 every pitched voice does. A voice
    ''' with no pitched note does not filter. Empty for an area outside the score.
    ''' </summary>
    Public Function GetAreaChordCollection(ByVal Area As Integer, ByVal BSS As Short) As Collection
        Dim Result As New Collection
        If Area < 1 Or Area > Score.AreaCount Then Return Result
        For i As Integer = 1 To cChord.ChordCount(Area)
            Dim Chord As Chord = cChord.GetChord(i, Area)
            If ChordFits(Chord, Area, BSS) Then Result.Add(Chord)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' MIDI pitch of Voice's note that starts in Area, 0 for a rest or when the voice has no note
    ''' there. Every caller passes False for the Boolean; what True would mean cannot be seen from
    ''' the code, so it is not used.
    ''' </summary>
    Public Function GetNotePitch(ByVal Area As Integer, ByVal Voice As Short, ByVal Flag As Boolean) As Short
        If cNote Is Nothing Then Return 0
        For Each NoteIndex As Object In colAreaNotesIndex(Area)
            If cNote.Voice(CInt(NoteIndex)) = Voice Then Return cNote.PitchNumber(CInt(NoteIndex))
        Next
        Return 0
    End Function

    ''' <summary>
    ''' 0 when PreChordIndex may go to ChordIndex at these places, else the rule code: 4 when the
    ''' same chord runs from a weak beat into the first beat of the next bar, 6 for VI to I unless
    ''' the option "VI to I" allows it, 3 for a dominant chord followed by a subdominant one. The
    ''' beat is taken from the areas. Anything may follow a half cadence, which ends a phrase, and
    ''' across a change of key everything is allowed.
    ''' </summary>
    Public Function ChordSequence(ByVal PreChordIndex As Integer, ByVal ChordIndex As Integer, ByVal PreArea As Integer, ByVal Area As Integer, ByVal PreBar As Integer, ByVal Bar As Integer, ByVal PreBeat As Integer, ByVal Beat As Integer) As Short
        Dim PreDegree As Short = Degree(PreChordIndex)
        Dim CurDegree As Short = Degree(ChordIndex)
        If PreArea > 0 And Area > 0 Then
            If CType(colChordLabel.Item(PreArea), ChordLabel).HalfCadence Then Return 0
            If Score.Tonality(PreArea) <> Score.Tonality(Area) Or Score.IsMinor(PreArea) <> Score.IsMinor(Area) Then Return 0
            Dim BarArea As Integer = Score.TimeSignature_Upper * Score.Resolution
            If Bar > PreBar And (Area - 1) Mod BarArea = 0 And (PreArea - 1) Mod BarArea <> 0 Then
                If PreChordIndex = ChordIndex Or (PreDegree > 0 And PreDegree = CurDegree) Then Return 4
            End If
        End If
        If Not UserPlus.Chord6to1 And PreDegree = 6 And CurDegree = 1 Then Return 6
        ' Function: I, III, VI tonic; II, IV subdominant; V, VII and I/5 (the cadential six-four)
        ' dominant. The step from dominant to subdominant is the forbidden one.
        If (PreDegree = 5 Or PreDegree = 7 Or PreChordIndex Mod 1000 = 21) And (CurDegree = 2 Or CurDegree = 4) Then Return 3
        Return 0
    End Function

    ''' <summary>
    ''' True when every pitched voice of the area that BSS selects (0 = all) is a member of Chord.
    ''' </summary>
    Private Function ChordFits(ByVal Chord As Chord, ByVal Area As Integer, ByVal BSS As Short) As Boolean
        For Voice As Short = 1 To 4
            Dim Pitch As Short = GetNotePitch(Area, Voice, False)
            If Pitch > 0 And (BSS = 0 Or BSS = Voice) Then
                Dim PitchClass As Integer = ToneOf(Pitch, Area)
                If Voice = 1 Then
                    If CInt(Chord(0)) <> PitchClass Then Return False
                Else
                    Dim IsMember As Boolean = False
                    For K As Short = 1 To 8
                        If CInt(Chord(K)) = PitchClass Then IsMember = True
                    Next
                    If Not IsMember Then Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Pitch class above the area's tonic, as Chord.Note holds it.
    ''' </summary>
    Private Function ToneOf(ByVal Pitch As Short, ByVal Area As Integer) As Integer
        Return (Pitch + 60 - (Score.Tonality(Area) * 7 + CInt(Score.IsMinor(Area)) * 3)) Mod 12
    End Function

    ''' <summary>
    ''' Scale degree of a chord's root, from the index ranges of ChordTreeView (minor adds 1000);
    ''' 0 for secondary dominants and other chords outside the degree rules.
    ''' </summary>
    Private Function Degree(ByVal ChordIndex As Integer) As Short
        Select Case ChordIndex Mod 1000
            Case 1, 11, 21, 351, 361 To 364
                Return 1
            Case 2, 12, 41 To 44, 311, 312, 501, 502, 531 To 534, 651, 652
                Return 2
            Case 371 To 375
                Return 3
            Case 3, 13, 22, 51 To 54, 321 To 324, 331, 332, 352, 511 To 513, 541 To 544, 661, 662
                Return 4
            Case 4, 14, 23, 31 To 36, 91 To 94, 551 To 554
                Return 5
            Case 5, 301, 302, 381 To 384, 521
                Return 6
            Case 391 To 395
                Return 7
        End Select
        Return 0
    End Function

#End Region

#Region " Correction "

    ''' <summary>
    ''' Checks the whole score: clears colCorrect, adds an item for every fault and, with IsDisplay,
    ''' shows the count on the status line.
    ''' </summary>
    Public Sub Correct_All(ByVal IsDisplay As Boolean)
        Dim PreArea As Integer
        colCorrect.Clear()
        MaxCorrectIndex = 0
        fMain.CorrectDisplay = 0
        For Area As Integer = 1 To Score.AreaCount
            ' Areas inside held notes are passed over; any other area that is not a full chord
            ' ends the chain the voice-leading rules follow.
            If CurrentArea(Area, "NoteCount") > 0 Then
                If CurrentArea(Area, "PitchNoteCount") = 4 Then
                    Check_Area(Area)
                    If PreArea > 0 Then Check_Link(PreArea, Area)
                    PreArea = Area
                Else
                    PreArea = 0
                End If
            End If
        Next
        fMessage.ReMake_Message()
        If IsDisplay Then Show_Count()
    End Sub

    ''' <summary>
    ''' Rechecks one area (real-time level): drops the items whose span covers it, then checks the
    ''' area and its links from the previous and to the next chord.
    ''' </summary>
    Public Sub Correct_Area(ByVal Area As Integer)
        For i As Integer = colCorrect.Count To 1 Step -1
            Dim Item As Correct = colCorrect.Item(i)
            If Item.Area1 <= Area And Item.Area2 >= Area Then colCorrect.Remove(i)
        Next
        If CurrentArea(Area, "PitchNoteCount") = 4 Then
            Check_Area(Area)
            Dim PreArea As Integer = NeighbourChord(Area, -1)
            If PreArea > 0 Then Check_Link(PreArea, Area)
            Dim NextArea As Integer = NeighbourChord(Area, 1)
            If NextArea > 0 Then Check_Link(Area, NextArea)
        End If
        fMessage.ReMake_Message()
        Show_Count()
    End Sub

    ''' <summary>
    ''' The nearest area in direction StepArea that holds notes, when it is a full chord; 0 when it
    ''' is not or there is none.
    ''' </summary>
    Private Function NeighbourChord(ByVal Area As Integer, ByVal StepArea As Integer) As Integer
        Dim n As Integer = Area + StepArea
        Do While n >= 1 And n <= Score.AreaCount
            If CurrentArea(n, "NoteCount") > 0 Then
                If CurrentArea(n, "PitchNoteCount") = 4 Then Return n
                Return 0
            End If
            n += StepArea
        Loop
        Return 0
    End Function

    ''' <summary>
    ''' Rules within one full area: chord fit (1, 2) and the half cadence (5) where the chord box
    ''' is enabled, the doubled leading tone (7), crossed voices (10), upper voices more than an
    ''' octave apart (11) and the doubled third (12), each of the last three unless its option
    ''' (Cross Note, Over Interval, w35Note) allows it.
    ''' </summary>
    Private Sub Check_Area(ByVal Area As Integer)
        Dim Pitch(4) As Short
        For Voice As Short = 1 To 4
            Pitch(Voice) = GetNotePitch(Area, Voice, False)
        Next
        Dim ChordLabel As ChordLabel = colChordLabel.Item(Area)
        Dim AreaChord As Integer = CheckChord(ChordLabel.ChordIndex, Area)
        With ChordLabel
            If .EnabledChordBox Then
                If .ChordIndex > 0 And AreaChord <> .ChordIndex Then
                    Add_Correct(1, Area, Area)
                ElseIf .ChordIndex = 0 And AreaChord = 0 Then
                    Add_Correct(2, Area, Area)
                End If
                If .HalfCadence And AreaChord > 0 And AreaChord Mod 1000 <> 4 Then Add_Correct(5, Area, Area)
            End If
        End With
        If CurrentArea(Area, "OverLap11") > 1 Then Add_Correct(7, Area, Area)
        If Not UserPlus.CrossNote Then
            For Voice As Short = 2 To 4
                If Pitch(Voice) < Pitch(Voice - 1) Then Add_Correct(10, Area, Area, Voice - 1, Voice)
            Next
        End If
        If Not UserPlus.OverInterval Then
            For Voice As Short = 3 To 4
                If Pitch(Voice) - Pitch(Voice - 1) > 12 Then Add_Correct(11, Area, Area, Voice - 1, Voice)
            Next
        End If
        If Not UserPlus.w35Note And AreaChord > 0 Then
            ' Slot 3 of a chord is its third.
            Dim Third As Integer = CInt(cChord.GetChord(CStr(AreaChord))(3))
            Dim ThirdVoice As Short = 0
            For Voice As Short = 1 To 4
                If ToneOf(Pitch(Voice), Area) = Third Then
                    If ThirdVoice > 0 Then
                        Add_Correct(12, Area, Area, ThirdVoice, Voice)
                        Exit For
                    End If
                    ThirdVoice = Voice
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rules between two successive full areas: consecutive fifths (8) and octaves (9) for every
    ''' pair of voices that both move, the progression (ChordSequence), and the leading tone in V
    ''' to VI (13) unless the option 56Limit allows it to fall.
    ''' </summary>
    Private Sub Check_Link(ByVal PreArea As Integer, ByVal Area As Integer)
        Dim PrePitch(4), Pitch(4) As Short
        For Voice As Short = 1 To 4
            PrePitch(Voice) = GetNotePitch(PreArea, Voice, False)
            Pitch(Voice) = GetNotePitch(Area, Voice, False)
        Next
        For Voice1 As Short = 1 To 3
            For Voice2 As Short = Voice1 + 1 To 4
                If PrePitch(Voice1) <> Pitch(Voice1) And PrePitch(Voice2) <> Pitch(Voice2) Then
                    Dim PreInterval As Integer = Math.Abs(PrePitch(Voice2) - PrePitch(Voice1)) Mod 12
                    Dim Interval As Integer = Math.Abs(Pitch(Voice2) - Pitch(Voice1)) Mod 12
                    If PreInterval = 7 And Interval = 7 Then Add_Correct(8, PreArea, Area, Voice1, Voice2)
                    If PreInterval = 0 And Interval = 0 Then Add_Correct(9, PreArea, Area, Voice1, Voice2)
                End If
            Next
        Next
        Dim PreLabel As ChordLabel = colChordLabel.Item(PreArea)
        Dim ChordLabel As ChordLabel = colChordLabel.Item(Area)
        Dim PreChordIndex As Integer = CheckChord(PreLabel.ChordIndex, PreArea)
        Dim ChordIndex As Integer = CheckChord(ChordLabel.ChordIndex, Area)
        If PreChordIndex > 0 And ChordIndex > 0 Then
            Dim Rule As Short = ChordSequence(PreChordIndex, ChordIndex, PreArea, Area, PreLabel.Bar, ChordLabel.Bar, PreLabel.Beat, ChordLabel.Beat)
            If Rule > 0 Then Add_Correct(Rule, PreArea, Area)
        End If
        If Not UserPlus.Limit56Down And Degree(PreChordIndex) = 5 And Degree(ChordIndex) = 6 Then
            For Voice As Short = 1 To 4
                If ToneOf(PrePitch(Voice), PreArea) = 11 And Pitch(Voice) <> PrePitch(Voice) + 1 Then Add_Correct(13, PreArea, Area, Voice)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Adds an enabled item with the next serial, before the first item that starts at a later
    ''' area, so that F9 walks the items in score order.
    ''' </summary>
    Private Sub Add_Correct(ByVal Rule As Short, ByVal Area1 As Integer, ByVal Area2 As Integer, Optional ByVal Voice1 As Short = 0, Optional ByVal Voice2 As Short = 0)
        Dim Item As New Correct
        MaxCorrectIndex += 1
        With Item
            .Index = MaxCorrectIndex
            .Area1 = Area1
            .Area2 = Area2
            .Enabled = True
            .Rule = Rule
            .Voice1 = Voice1
            .Voice2 = Voice2
        End With
        For i As Integer = 1 To colCorrect.Count
            If CType(colCorrect.Item(i), Correct).Area1 > Area1 Then
                colCorrect.Add(Item, CStr(Item.Index), i)
                Exit Sub
            End If
        Next
        colCorrect.Add(Item, CStr(Item.Index))
    End Sub

    ''' <summary>
    ''' Puts the number of faults on the status line: red when there are any.
    ''' </summary>
    Private Sub Show_Count()
        Dim Count As Integer = fMessage.CorrectCount
        frmBase.Message(fMessage.StringWord(20) & " : " & CStr(Count), If(Count > 0, Color.Red, Color.Black), False)
    End Sub

#End Region

End Class
