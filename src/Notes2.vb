' Draws note and rest glyphs on a shared score bitmap and derives each note's voice, glyph, dots
' and duration from the notes around it. A note is an index into cNote's indexed properties:
' cNote(Index) is its area, colAreaNotesIndex(Area) lists each area's indexes, and a bar spans
' Score.TimeSignature_Upper * Score.Resolution areas. Drawing goes through flagGraphics, then the
' canvas gets flagScore as BackgroundImage and is invalidated. Mouse editing runs MouseDown,
' MouseMove, MouseUp in that order, sharing mClickIndex and UnDoPosition. After a change,
' Note_PreSet rebuilds a note's name, voice, dot and duration, HalfCheck settles its sharp or
' flat, PasteAfter spreads overlapping notes and PreNotesChange refits the previous same-voice
' note.
#Region " Imports "

Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms.Control

#End Region

Public Class Notes2

#Region " Declarations "

    Private Const nPointWidth As Short = 10
    Private Const nPointHeight As Short = 10

    Private Const NoteAdjustY As Single = 2.0!

    ''' <summary>
    ''' Staff positions for rests. RestNew and ChangeToRest read RestPosition(Voice), and the merged
    ''' rest in RestToRest reads RestPosition(Voice + 4), so voices 1–4 use entries 1–4 and 5–8. An
    ''' "i" rest adds 2 to the value, and any index outside 0–8 would fall past the array.
    ''' </summary>
    Private RestPosition() As Short =
        {0, 9, 17, 31, 48, 15, 15, 45, 45}

    ''' <summary>
    ''' Glyph font for pitched notes and dots. Every note is drawn as one character of it: w, h, q,
    ''' e or x, upper-cased for odd voices, or W. Dot_Paint draws "." with it too.
    ''' </summary>
    Private fNote As New Font("mfont3", 42)
    Private fRest As New Font("mfont31", 23)

#End Region

    ''' <summary>
    ''' Finds a visible rest (PitchNumber 0) whose stored location is within 5 pixels of X and Y. It
    ''' starts at NearArea(X, Y) and moves to later areas until the bar changes, then returns that
    ''' rest's NoteIndex, or 0 when Area is 0 or nothing matches. Example: with 8 areas per bar and
    ''' NearArea giving 6, areas 6, 7 and 8 are tried, and area 9 ends the loop because GetBar
    ''' returns 2 for it.
    ''' </summary>
    Public Function GetRestIndex(ByVal X As Single,
        ByVal Y As Single) As Integer

        Dim RestIndex As Integer
        Dim Area As Integer = NearArea(X, Y)
        Dim CurBar As Integer = GetBar(Area)

        If Area > 0 Then
            ' Only the bar bound stops this loop; otherwise the first area holding a hit ends it
            ' through the check below.
            While GetBar(Area) = CurBar
                For k As Integer = 1 To colAreaNotesIndex(Area).Count
                    Dim Index As Integer =
                        colAreaNotesIndex(Area).Item(k)
                    With cNote
                        ' The comparisons are strict, so the window is open on all four sides and
                        ' a point exactly 5 pixels away misses. Pitched notes are excluded here
                        ' and handled by GetIndex.
                        If X > .LocationX(Index) - 5.0 And
                           X < .LocationX(Index) + 5.0 And
                           Y - .LocationY(Index) < 5 And
                           .LocationY(Index) - Y < 5 And
                           .PitchNumber(Index) = 0 And
                           .Visible(Index) Then

                            RestIndex = .NoteIndex(Index)
                            Exit For
                        End If
                    End With
                Next
                ' The Exit For above leaves only the inner loop, so a found rest must also end the
                ' area walk here.
                If RestIndex > 0 Then Exit While
                Area += 1
            End While
        End If

        Return RestIndex

    End Function

    ''' <summary>
    ''' Hit test for pitched notes (PitchNumber &gt; 0) within 5 pixels of X and Y, looking only in
    ''' the area NotesArea(X, Y). The first match in the area's list wins. When none matches, the
    ''' function value is never assigned and VB returns 0.
    ''' </summary>
    Public Function GetIndex(ByVal X As Single,
                             ByVal Y As Single) As Integer

        'RETURN: 0 - IndexNote

        Dim Area As Integer = NotesArea(X, Y)

        If Area > 0 Then
            For k As Integer = 1 To colAreaNotesIndex(Area).Count
                Dim Index As Integer = colAreaNotesIndex(Area).Item(k)
                With cNote
                    If X - .LocationX(Index) < 5 And
                       .LocationX(Index) - X < 5 And
                       Y - .LocationY(Index) < 5 And
                       .LocationY(Index) - Y < 5 And
                       .PitchNumber(Index) > 0 Then
                        Return .NoteIndex(Index)
                    End If
                End With
            Next
        End If

    End Function

    ''' <summary>
    ''' Chooses a voice from the note's position, its pitch against the Score ranges and the
    ''' positions of the other notes in its area. Positions of 35 and above choose between 3 and 4,
    ''' lower positions between 1 and 2; a result of -2 or -1 means only the pair is known. For a
    ''' fixed note, a pair-only result keeps the stored voice when it lies in that pair. Any other
    ''' outcome clears FixedVoice, so calling this can change the note's state.
    ''' </summary>
    Public Function GetVoice(ByVal Index As Integer) _
    As Short

        Dim NewVoice As Short
        Dim Area As Short = cNote(Index)
        Dim PitchNumber As Short = cNote.PitchNumber(Index)
        Dim Position As Short = cNote.Position(Index)

        ' 35 is the split between the voice 3/4 branch and the voice 1/2 branch; MouseDown uses
        ' the same split.
        If Position >= 35 Then
            ' A pitch above RangeAltH or below RangeSopL settles the voice without looking at any
            ' other note.
            If PitchNumber > Score.RangeAltH Then
                NewVoice = 4
            ElseIf PitchNumber < Score.RangeSopL Then
                NewVoice = 3
            Else
                ' The loop never exits early, so when several notes qualify, the last one in the
                ' area list decides.
                For k As Integer = 1 To colAreaNotesIndex(Area).Count
                    Dim ObjIndex As Integer =
                        colAreaNotesIndex(Area).Item(k)
                    With cNote
                        If ObjIndex <> Index And
                           .Position(ObjIndex) > 0 And
                           .Position(ObjIndex) >= 35 Then

                            ' A neighbour with a higher position makes this note voice 3; a lower
                            ' one makes it voice 4.
                            If .Position(ObjIndex) > Position Then
                                NewVoice = 3
                            ElseIf .Position(ObjIndex) < Position Then
                                NewVoice = 4
                            Else
                                If .Voice(ObjIndex) > 0 Then

                                    ' On equal positions the note takes the other voice of the
                                    ' pair. V - (2V - 7) equals 7 - V, so a neighbour in voice 3
                                    ' gives 4 and a neighbour in voice 4 gives 3.
                                    NewVoice =
                                        .Voice(ObjIndex) -
                                        (.Voice(ObjIndex) * 2 - 7)
                                Else
                                    NewVoice = 3
                                End If
                            End If
                        End If
                    End With
                Next
            End If
            ' No decision was reached, so the note is known only to belong to the 3/4 pair,
            ' encoded as -2.
            If NewVoice = 0 Then NewVoice = -2
        Else
            ' Same scheme for the other pair, with RangeTnrL and RangeBasH as the deciding limits.
            If PitchNumber < Score.RangeTnrL Then
                NewVoice = 1
            ElseIf PitchNumber > Score.RangeBasH Then
                NewVoice = 2
            Else
                For k As Integer = 1 To colAreaNotesIndex(Area).Count
                    Dim ObjIndex As Integer =
                        colAreaNotesIndex(Area).Item(k)
                    With cNote
                        ' Only neighbours with positions 1 to 28 count here, so positions 29 to 34
                        ' take part in neither branch's comparison.
                        If ObjIndex <> Index And
                           .Position(ObjIndex) > 0 And
                           .Position(ObjIndex) <= 28 Then

                            If .Position(ObjIndex) > Position Then
                                NewVoice = 1
                            ElseIf .Position(ObjIndex) < Position Then
                                NewVoice = 2
                            Else
                                If .Voice(ObjIndex) > 0 Then
                                    ' Here V - (2V - 3) equals 3 - V, so a neighbour in voice 1
                                    ' gives 2 and one in voice 2 gives 1.
                                    NewVoice =
                                        .Voice(ObjIndex) -
                                        (.Voice(ObjIndex) * 2 - 3)
                                Else
                                    NewVoice = 1
                                End If
                            End If
                        End If
                    End With
                Next
            End If
            ' -1 marks the 1/2 pair without a chosen voice.
            If NewVoice = 0 Then NewVoice = -1
        End If

        'RETURN: Voice
        With cNote
            If .FixedVoice(Index) Then
                If NewVoice < 0 Then
                    ' (Voice + 1) \ 2 maps voices 1 and 2 to 1, and 3 and 4 to 2. A fixed voice 4
                    ' with result -2 gives 5 \ 2 = 2, so the 4 is kept. A fixed voice 1 with
                    ' result -2 gives 1, so FixedVoice is cleared and -2 is returned.
                    If (.Voice(Index) + 1) \ 2 <>
                       Math.Abs(NewVoice) Then
                        .FixedVoice(Index) = False
                    Else
                        NewVoice = .Voice(Index)
                    End If
                Else
                    ' A definite computed voice overrides a fixed one and releases it.
                    .FixedVoice(Index) = False
                End If
            End If
        End With

        Return NewVoice

    End Function

    ''' <summary>
    ''' Returns a packed string made of the glyph character, then Voice + 2 as one digit, then the
    ''' dot count, then the duration, e.g. "Q30.25" for voice 1, no dot and 0.25. Callers cut it
    ''' with Substring(0,1), Substring(1,1), Substring(2,1) and Substring(3), so the voice must stay
    ''' within -2..7 to fit one digit. This overload takes the duration from the area's base-voice
    ''' note, not from the note itself.
    ''' </summary>
    Public Function GetNoteName(ByVal Index As Integer) _
    As String

        Dim Area As Integer = cNote(Index)
        Dim Duration As Single
        Dim NoteName As String
        Dim NoteValue As Integer
        Dim Note1 As Short
        Dim Note2 As Short
        Dim NoteDot As Short
        Dim NoteStart As Short
        Dim k As Short
        Dim Index2 As Integer
        Dim Note0 As Short
        Dim Duration1 As Single
        Dim Note3 As Short
        Dim Note4 As Short
        Dim NoteValue2 As Integer
        Dim Voice As Short = GetVoice(Index)

        'DURATION OF THE BASE VOICE IN THE AREA
        Note0 = (CInt(Score.IsBase(Area)) + 1) * 3 + 1
        ' Note0 is the base voice. CInt(True) is -1 in VB, so IsBase gives (-1+1)*3+1 = 1 and
        ' otherwise (0+1)*3+1 = 4. The last note of that voice in the area supplies Duration.
        For k = 1 To colAreaNotesIndex(Area).Count
            Index2 = colAreaNotesIndex(Area).Item(k)
            If cNote.Voice(Index2) = Note0 Then _
                Duration = cNote.Duration(Index2)
        Next
        ' With no base note, one beat is used, e.g. 0.25 under any x/4 signature.
        If Duration = 0 Then Duration = 1 / Score.TimeSignature_Lower

        'NOTE VALUE AND DOTS
        Duration1 = 2
        ' The duration table is searched by exact Single equality. Note1 is the dot count, and the
        ' start value 2, 3 or 3.5 is halved up to five times: 0 dots gives 1, .5, .25, .125,
        ' .0625; 1 dot gives 1.5, .75, .375, .1875, .09375; 2 dots give 1.75, .875, .4375, .21875,
        ' .109375. Example: 0.375 stops at Note1 = 1, Note2 = 3, a dotted "q".
        For Note1 = 0 To 2
            If Note1 > 0 Then Duration1 = 4 - 1 / Note1
            For Note2 = 1 To 5
                Duration1 /= 2
                If Duration1 = Duration Then
                    NoteDot = Note1
                    NoteStart = Note2
                    Exit For
                End If
            Next
            If NoteStart > 0 Then Exit For
        Next
        ' Scaled to an integer so that the triplet check below compares whole numbers instead of
        ' floats.
        NoteValue = Duration * 10000

        ' Triplet fallback. 0.6666 halved gives 0.3333 for Note2 = 2, then about 0.1667, 0.0833
        ' and 0.0417, each compared after scaling by 10000. A Duration of 0.3333 therefore gets
        ' NoteStart 2 and the "h" glyph.
        If NoteStart = 0 Then
            Duration1 = 0.6666!
            For Note2 = 2 To 5
                Duration1 /= 2
                NoteValue2 = Duration1 * 10000
                If NoteValue2 = NoteValue Then
                    NoteStart = Note2
                    Note3 = 3
                    Exit For
                End If
            Next
        End If

        'SET NOTE NAME
        If cNote.PitchNumber(Index) > 0 Then
            ' NoteStart 1 to 5 picks w, h, q, e or x; NoteStart 0, meaning nothing matched, gives
            ' "W".
            Select Case NoteStart
                Case 1
                    NoteName = "w"
                Case 2
                    NoteName = "h"
                Case 3
                    NoteName = "q"
                Case 4
                    NoteName = "e"
                Case 5
                    NoteName = "x"
                Case Else
                    NoteName = "W"
                    Note4 = 1
            End Select
            ' Odd voices get the upper-case glyph, except for "w". Voices below 1, which are
            ' pair-only or unset, always show "W". Example: voice 3 with NoteStart 4 gives "E".
            If NoteStart <> 1 And Voice Mod 2 = 1 Then
                NoteName = NoteName.ToUpper
            ElseIf Voice < 1 Then
                NoteName = "W"
            End If
        Else
            ' Rests: VB tests the Case clauses in order, so a boundary value goes to the first
            ' clause containing it. Thus 1 gives "i", 0.5 gives "u" and 0.25 gives "Y", and
            ' anything below 0.03125 gets an empty name.
            Select Case Duration
                Case Is >= 1
                    NoteName = "i"
                Case 0.5 To 1
                    ' A full 3/4 bar (0.75) is drawn as the "i" rest, with its dot count forced to
                    ' 0.
                    If Duration = 0.75! And
                        Score.TimeSignature_Lower = 4 And
                        Score.TimeSignature_Upper = 3 Then

                        NoteName = "i"
                        NoteDot = 0
                    Else
                        NoteName = "u"
                    End If
                Case 0.25 To 0.5
                    NoteName = "Y"
                Case 0.125 To 0.25
                    NoteName = "U"
                Case 0.0625 To 0.125
                    NoteName = "I"
                Case 0.03125 To 0.0625
                    NoteName = "P"
                Case Else
                    NoteName = ""
            End Select
        End If

        ' The dot count and duration are appended through implicit string conversion; callers read
        ' the duration back with CSng on Substring(3).
        Return NoteName &
            CStr(Voice + 2) &
            NoteDot &
            Duration

    End Function

    ''' <summary>
    ''' Same packed result as the one-argument overload, with two differences. Voice 0 is replaced
    ''' by GetVoice, and the duration is the gap to the next note of that voice in the bar, from
    ''' GetDuration. Callers use this one when User.FixLength is off.
    ''' </summary>
    Public Function GetNoteName(ByVal Index As Integer,
                                ByVal Voice As Short) _
    As String

        Dim Area As Integer = cNote(Index) 'Find Note's area number.
        Dim Duration As Single
        Dim NoteName As String
        Dim Note1 As Short
        Dim Note2 As Short
        Dim NoteDot As Short
        Dim NoteStart As Short
        Dim Duration1 As Single
        Dim Note3 As Short
        Dim Note4 As Short
        Dim NoteValue As Integer
        Dim NoteValue2 As Integer
        Dim k As Integer
        Dim ObjIndex As Integer

        ' A voice passed in is used as given, so callers can ask for the name a note would have in
        ' another voice.
        If Voice = 0 Then Voice = GetVoice(Index)

        'Duration
        Duration = GetDuration(Area, Voice)

        'NoteName
        Do
            ' Same exact-match duration table and triplet fallback as the one-argument overload.
            Duration1 = 2
            For Note1 = 0 To 2
                If Note1 > 0 Then Duration1 = 4 - 1 / Note1
                For Note2 = 1 To 5
                    Duration1 /= 2
                    If Duration1 = Duration Then
                        NoteDot = Note1
                        NoteStart = Note2
                        Exit For
                    End If
                Next
                If NoteStart > 0 Then Exit For
            Next
            NoteValue = Duration * 10000

            If NoteStart = 0 Then
                Duration1 = 0.6666!
                For Note2 = 2 To 5
                    Duration1 /= 2
                    NoteValue2 = Duration1 * 10000
                    If NoteValue2 = NoteValue Then
                        NoteStart = Note2
                        Note3 = 3
                        Exit For
                    End If
                Next
            End If
            ' When nothing matched and the score is an exercise, the duration is replaced by that
            ' of the base-voice note and the search repeats. Otherwise the loop ends with
            ' NoteStart 0, which yields "W".
            If NoteStart = 0 Then
                If Score.IsExercises Then
                    For k = 1 To colAreaNotesIndex(Area).Count
                        ObjIndex = colAreaNotesIndex(Area).Item(k)
                        With cNote
                            ' Base voice again: CInt(True) = -1 gives -1 + 4 - 2 = 1 when IsBase,
                            ' else 4. A base note with a different duration is taken, and Exit For
                            ' leads back to the Do loop for another pass.
                            If ObjIndex <> Index And
                               .Voice(ObjIndex) = CInt(Score.IsBase(Area)) +
                               4 + CInt(Score.IsBase(Area)) * 2 And
                               .Duration(ObjIndex) <> Duration Then
                                Duration = .Duration(ObjIndex)
                                Exit For
                            End If
                        End With
                        ' Reached only when no base note with a different duration turned up by
                        ' the last list item. NoteStart 10 ends the Do loop and falls to Case
                        ' Else, giving "W".
                        If k = colAreaNotesIndex(Area).Count Then
                            NoteStart = 10
                        End If
                    Next
                Else
                    Exit Do
                End If
            End If
        Loop Until NoteStart > 0

        'SET NOTE NAME
        If cNote.PitchNumber(Index) > 0 Then
            Select Case NoteStart
                Case 1
                    NoteName = "w"
                Case 2
                    NoteName = "h"
                Case 3
                    NoteName = "q"
                Case 4
                    NoteName = "e"
                Case 5
                    NoteName = "x"
                Case Else
                    NoteName = "W"
                    Note4 = 1
            End Select
            If NoteStart <> 1 And Voice Mod 2 = 1 Then
                NoteName = NoteName.ToUpper
            ElseIf Voice < 1 Then
                NoteName = "W"
            End If
        Else
            Select Case Duration
                Case Is >= 1
                    NoteName = "i"
                Case 0.5 To 1
                    If Duration = 0.75! And
                        Score.TimeSignature_Lower = 4 And
                        Score.TimeSignature_Upper = 3 Then

                        NoteName = "i"
                        NoteDot = 0
                    Else
                        NoteName = "u"
                    End If
                Case 0.25 To 0.5
                    NoteName = "Y"
                Case 0.125 To 0.25
                    NoteName = "U"
                Case 0.0625 To 0.125
                    NoteName = "I"
                Case 0.03125 To 0.0625
                    NoteName = "P"
                Case Else
                    NoteName = ""
            End Select
        End If

        Return NoteName &
            CStr(Voice + 2) &
            NoteDot &
            Duration

    End Function

    ''' <summary>
    ''' Bar number of an area, counting from 1. Example: TimeSignature_Upper 4 and Resolution 2 give
    ''' 8 areas per bar, so area 8 is in bar 1 and area 9 in bar 2. An area of 0 or less returns 0,
    ''' which stops the backward walks in Area_ReDraw and HalfCheck at area 1.
    ''' </summary>
    Public Function GetBar(ByVal Area As Integer) _
    As Integer

        If Area > 0 Then
            Dim BarArea As Short = Score.TimeSignature_Upper *
                                   Score.Resolution
            GetBar = (Area - 1) \ BarArea + 1
        End If

    End Function


    'REDRAW
    Public Sub ChangeNotesColor(ByVal Index As Integer,
                                ByVal Color As Brush,
                                ByVal Canvas As PictureBox)

        ' Recolors one visible note or rest: its stored glyph is drawn in white over the old one,
        ' then in Color at the same place. Index 0 does nothing. Only pixels covered by the glyph
        ' are painted, so nearby marks such as dots are not redrawn.
        If Index > 0 Then
            With cNote
                If .Visible(Index) Then

                    Dim LocationX As Single = .LocationX(Index)
                    Dim LocationY As Single = .LocationY(Index)
                    Dim NoteName As String = .NotesName(Index)

                    If .PitchNumber(Index) > 0 Then
                        'Erase and redraw
                        Note_PaintFlag(NoteName,
                                       LocationX, LocationY,
                                       Canvas, Brushes.White)
                        Note_PaintFlag(NoteName,
                                       LocationX, LocationY,
                                       Canvas, Color)
                    Else
                        'Erase and redraw
                        Rest_PaintFlag(NoteName,
                                       LocationX, LocationY,
                                       Canvas, Brushes.White)
                        Rest_PaintFlag(NoteName,
                                       LocationX, LocationY,
                                       Canvas, Color)
                    End If
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Makes a note current. Starting at Index, or at MaxNotesIndex when Index is 0 or less, it
    ''' walks down to the first enabled, visible note. The old current note goes back to black, and
    ''' CurNoteIndex is set (to 0 if nothing qualified). The new note is then drawn in nColorCurrent
    ''' and the affected areas are redrawn.
    ''' </summary>
    Public Sub SetCurrentNote(ByVal Index As Integer)

        'Set current note
        Dim NewArea As Integer
        Dim OldArea As Integer
        Dim Canvas As PictureBox = fMain.picScore
        Dim cIndex As Integer
        With cNote
            If Index > 0 Then
                cIndex = Index
            Else
                cIndex = MaxNotesIndex
            End If
            While cIndex > 0
                If .Enabled(cIndex) And
                    .Visible(cIndex) Then

                    ' Locked notes are skipped unless asked for directly. A disabled Index, as
                    ' left by Delete, falls through to the nearest lower usable note.
                    If .Locked(cIndex) Then
                        If Index = cIndex Then
                            NewArea = cNote(cIndex)
                            Exit While
                        End If
                    Else
                        NewArea = cNote(cIndex)
                        Exit While
                    End If
                End If
                cIndex -= 1
            End While
            ' The old note is recolored before CurNoteIndex changes. The redraw code in this class
            ' picks nColorCurrent by comparing with CurNoteIndex.
            If CurNoteIndex > 0 Then
                OldArea = cNote(CurNoteIndex)
                'Change current note color
                ChangeNotesColor(CurNoteIndex,
                                    Brushes.Black,
                                    Canvas)
                ' GetAreaChord is called with False for the old area only when
                ' UserPlus.DisplayChord is off.
                If Not UserPlus.DisplayChord Then fMain.GetAreaChord(OldArea, False)
            End If
            'Set current note index (cIndex)
            CurNoteIndex = cIndex
            If cIndex > 0 Then
                ' The new area's chord is requested only when the area holds 4 pitched notes and
                ' the selection moved to a different area.
                If CurrentArea(NewArea, "PitchNoteCount") = 4 And
                   OldArea <> NewArea Then

                    fMain.GetAreaChord(NewArea, True)
                End If

                'Change current note color
                ChangeNotesColor(cIndex, nColorCurrent, Canvas)
                'Redraw note area of current note
                fMain.Area_ReDraw(NewArea)
            End If
            ' The old area is redrawn only when it lies in a different bar from the new one.
            If OldArea > 0 Then
                If GetBar(NewArea) <> GetBar(OldArea) Then
                    'Redraw note area of previous note
                    fMain.Area_ReDraw(OldArea)
                End If
            End If
            ' Publishes the bitmap to the canvas so the color changes appear.
            Canvas.BackgroundImage = flagScore
            Canvas.Invalidate()
        End With

    End Sub

    ''' <summary>
    ''' Pins a note to Voice: rebuilds its glyph letter for that voice, stores the voice and
    ''' rechecks its sharp or flat, then sets FixedVoice. No drawing or duration update happens
    ''' here; MouseUp follows this call with Note_PreSet.
    ''' </summary>
    Public Sub FixVoice(ByVal Voice As Short,
                        ByVal Index As Integer)

        With cNote
            .NotesName(Index) = Note.GetNoteName(Index, Voice).Substring(0, 1)
            .Voice(Index) = Voice
            HalfCheck(Index)
            .FixedVoice(Index) = True
        End With
    End Sub

    ''' <summary>
    ''' Fuller form of the call above. It pins the voice, stores the name and duration from the
    ''' packed string and refits the previous note of that voice. It then redraws the area and runs
    ''' fMain.Correct when IsCorrect is set.
    ''' </summary>
    Public Sub FixVoice(ByVal Voice As Short,
                        ByVal Index As Integer,
                        ByVal IsCorrect As Boolean)

        Dim Canvas As PictureBox = fMain.picScore
        ' A pair-only voice such as -2 becomes 2 here, so a negative argument never reaches
        ' cNote.Voice.
        Voice = Math.Abs(Voice)
        Dim NoteName As String
        With cNote
            NoteName = Note.GetNoteName(Index, Voice)
            .NotesName(Index) = NoteName.Substring(0, 1)
            ' The characters from position 3 on are the duration text, e.g. "0.25" from "Q30.25".
            .Duration(Index) = CSng(NoteName.Substring(3))
            .Voice(Index) = Voice
            HalfCheck(Index)
            ' Runs after the voice is stored, so the refitted previous note is one of the new
            ' voice.
            PreNotesChange(Index, Voice, Canvas)
            fMain.Area_ReDraw(cNote(Index))
            Canvas.Invalidate()
            If IsCorrect Then fMain.Correct(Index)
            ' FixedVoice is set last, after Correct has run.
            .FixedVoice(Index) = True
        End With

    End Sub

#Region " Delete "

    ''' <summary>
    ''' Removes one note; a locked note shows a message and returns False. Otherwise the note is
    ''' disabled, its ties and sharp/flat are deleted, and its index leaves the area list. A layered
    ''' partner is then laid out again, the previous same-voice note is refitted and NotesCount
    ''' drops by one. The clsNotes entry stays in colNotes; only Enabled marks it gone.
    ''' </summary>
    Private Function Note_Delete(ByVal Index As Integer,
                                 ByVal Canvas As PictureBox) _
        As Boolean

        Dim Voice As Short = cNote.Voice(Index)
        With cNote
            If .Locked(Index) Then
                frmBase.Message(
                    fMessage.StringWord(208),
                    Color.Magenta, True)
            Else
                ' Cleared first, so later code that checks Enabled, such as SetCurrentNote and
                ' PreNotesChange, treats the note as gone.
                .Enabled(Index) = False

                If .TieIndex(Index) > 0 Then
                    'Delete Note Tie
                    Tie.Delete(.TieIndex(Index), Canvas)
                End If
                If .TieIndexPre(Index) > 0 Then
                    Tie.Delete(.TieIndexPre(Index), Canvas)
                End If

                If .LinkItem(Index) > 0 Then
                    cSharpFlat.Delete(.LinkItem(Index), Canvas)
                End If

                ' Matches on NoteIndex and removes only the first entry. Removing it before
                ' PreNotesChange keeps GetDuration from finding this note, so the previous note of
                ' the voice stretches over the gap.
                For k As Integer = 1 To colAreaNotesIndex(cNote(Index)).Count
                    Dim Index2 As Integer =
                        colAreaNotesIndex(cNote(Index)).Item(k)
                    If cNote.NoteIndex(Index2) = Index Then
                        colAreaNotesIndex(cNote(Index)).Remove(k)
                        Exit For
                    End If
                Next

                ' The partner of a side-by-side pair goes to PasteAfter. LayerIndex no longer
                ' finds this note, so the partner returns to the area's X.
                If .Layer(Index) > 0 Then
                    PasteAfter(.Layer(Index))
                End If

                PreNotesChange(Index, Voice, Canvas)
                NotesCount -= 1

                Note_Delete = True
            End If
        End With

    End Function

    ''' <summary>
    ''' Deletes a note. When it carries a LinkValue, up to two notes in its area with the same
    ''' LinkValue and a positive voice are deleted first. On success the nearest usable note at or
    ''' below Index becomes current, the edit flag is set and fMain.Correct runs. Focus returns to
    ''' fMain in every case.
    ''' </summary>
    Public Sub Delete(ByVal Index As Integer,
                      ByVal Canvas As PictureBox)

        With cNote
            ' Each pass takes the first match in the current list. When the first pass removed its
            ' match, the second pass finds the next one.
            If .LinkValue(Index) > 0 Then
                For i As Integer = 1 To 2
                    For k As Integer = 1 To colAreaNotesIndex(cNote(Index)).Count
                        Dim Index2 As Integer =
                            colAreaNotesIndex(cNote(Index)).Item(k)
                        If .LinkValue(Index2) =
                           .LinkValue(Index) And
                           .Voice(Index2) > 0 Then

                            Note_Delete(Index2, Canvas)
                            Exit For
                        End If
                    Next
                Next
            End If

            If Note_Delete(Index, Canvas) Then
                ' Index is disabled by now, so SetCurrentNote moves the highlight to the nearest
                ' lower usable note.
                SetCurrentNote(Index)
                SetEdit(True)
                Canvas.Invalidate()
                fMain.Correct(Index)
            End If

            fMain.Select()
        End With

    End Sub

#End Region

#Region " Paint Area "

    ''' <summary>
    ''' Fills the rectangle from (X1, Y1) to (X2, Y2) on the bitmap with BackColor. Coordinates are
    ''' converted with CInt first, so the width and height are CInt of the differences.
    ''' </summary>
    Public Sub Score_Paint(ByVal X1 As Single,
                           ByVal Y1 As Single,
                           ByVal X2 As Single,
                           ByVal Y2 As Single,
                           ByVal BackColor As Brush,
                           ByVal Canvas As PictureBox)

        Dim clipRect As New Rectangle(CInt(X1),
                                      CInt(Y1),
                                      CInt(X2 - X1),
                                      CInt(Y2 - Y1))
        flagGraphics.FillRectangle(BackColor, clipRect)

    End Sub

#End Region

    ''' <summary>
    ''' Rectangle around one area's column over the full pitch range of its step row. X starts half
    ''' a SubNote plus 9 left of NotesAreaX, and the width is SubNote + 18. Wide adds a quarter of
    ''' SubNote because CInt(True) is -1. Example: NoteWidth 20 gives SubNote 10 and a width of 28,
    ''' or 30.5 when Wide, which the Integer stores as 30.
    ''' </summary>
    Public Function Area_Rectangle(ByVal Area As Integer,
                                   ByVal Wide As Boolean) _
    As Rectangle

        Dim Step1 As Integer = GetSteps(NotesAreaY(Area, 60))
        Dim LinExt As Short = 9
        Dim SubNote As Single = NoteWidth / 2
        Dim nX As Single = NotesAreaX(Area) - SubNote / 2 - LinExt
        Dim X1 As Single = GetScoreY(1, Step1) - 8 - 1
        Dim nWidth As Integer =
            SubNote + (LinExt * 2) - SubNote * (CInt(Wide) / 4)

        ' The vertical span runs from 32 pixels above MaxPosition's Y to 32 below MinPosition's,
        ' so Height is their distance plus 64.
        Dim nY As Single = PositionY(MaxPosition, Step1) - 32
        Dim nHeight As Integer =
            PositionY(MinPosition, Step1) - PositionY(MaxPosition, Step1) + 64

        'RETURN: Rectangle Area
        Return New Rectangle(CInt(nX), CInt(nY),
            nWidth, nHeight)

    End Function

    ''' <summary>
    ''' Rectangle from the left edge of Area1 to the right edge of Area2, each edge SubNote/2 + 9
    ''' beyond the area's X. The height uses Area1's step row only, so both areas must lie on the
    ''' same row; Area_ReDraw(Area1, Area2) splits its range by row before calling this.
    ''' </summary>
    Public Function Area_Rectangle(ByVal Area1 As Integer,
                                   ByVal Area2 As Integer) As Rectangle
        Dim Step1 As Integer = GetSteps(NotesAreaY(Area1, 60))
        Dim LinExt As Short = 9
        Dim SubNote As Single = NoteWidth / 2
        Dim lstX1 As Single = NotesAreaX(Area1) - SubNote / 2 - LinExt
        Dim lstX2 As Single = NotesAreaX(Area2) + SubNote / 2 + LinExt
        Dim X1 As Single = GetScoreY(1, Step1) - 8 - 1
        Dim nWidth As Integer = lstX2 - lstX1

        Dim nY As Single = PositionY(MaxPosition, Step1) - 32
        Dim nHeight As Integer =
            PositionY(MinPosition, Step1) - PositionY(MaxPosition, Step1) + 64

        'RETURN: Rectangle Area
        Return New Rectangle(CInt(lstX1), CInt(nY),
            nWidth, nHeight)

    End Function

    ''' <summary>
    ''' Rectangle of the whole bar holding Area, between the bar lines stored in ArrayVirticalLine
    ''' and inset 2 pixels on each side. Bar 1 starts at 50 + 7 * |Tonality(0)| + 20. A bar whose
    ''' previous bar line lies further right starts at 50 + 7 * |Tonality(0)|. Example: Tonality(0)
    ''' = -3 gives 71, or 91 for bar 1.
    ''' </summary>
    Public Function Area_Rectangle(ByVal Area As Integer) _
    As Rectangle

        Dim Step1 As Integer = GetSteps(NotesAreaY(Area, 60))
        Dim Bar1 As Integer = GetBar(Area)
        Dim LinExt As Single = 2
        Dim X1 As Single = ArrayVirticalLine(Bar1 - 1, 1)
        Dim X2 As Single = ArrayVirticalLine(Bar1, 1)
        If Bar1 = 1 Then
            X1 = 50 + (7 * Math.Abs(Score.Tonality(0))) + 20
        ElseIf X1 > X2 Then
            X1 = 50 + (7 * Math.Abs(Score.Tonality(0)))
        End If
        Dim Y1 As Single = GetScoreY(1, Step1) - 8 - 1
        Dim nWidth As Integer = X2 - X1
        Dim nY As Single = PositionY(MaxPosition, Step1) - 32
        Dim nHeight As Integer =
            PositionY(MinPosition, Step1) -
            PositionY(MaxPosition, Step1) + 64

        'RETURN: Rectangle Area
        Return New Rectangle(CInt(X1 + LinExt), CInt(nY),
            CInt(nWidth - LinExt * 2), nHeight)

    End Function


    ''' <summary>
    ''' Repaints every area from Area1 to Area2, which may cover several step rows. Each row is
    ''' filled with clrScore and gets its two five-line staves. Bar lines, notes, rests, dots, sub
    ''' lines, sharps/flats and ties inside that row's range follow, and the canvas is refreshed
    ''' once at the end.
    ''' </summary>
    Public Sub Area_ReDraw(ByVal Area1 As Integer,
                           ByVal Area2 As Integer)

        Dim ObjX, ObjY As Single
        Dim Brush As Brush
        Dim Pen As Pen = Pens.Black
        Dim Canvas As PictureBox = fMain.picScore
        Dim Step1 As Integer = GetSteps(NotesAreaY(Area1, 60))
        Dim Step2 As Integer = GetSteps(NotesAreaY(Area2, 60))
        ' StepCount is the number of row breaks in the range; ArrayStep(k) holds the row of pass
        ' k.
        Dim StepCount As Integer = Step2 - Step1
        Dim ArrayStep(StepCount) As Integer
        Dim SubXSpace, AddXSpace As Single

        For k As Integer = 0 To StepCount
            Dim Rec As Rectangle
            Dim X1, X2, Y1, Y2 As Single
            Dim Area1A, Area2A, Index As Integer
            Dim SharpFlat As SharpFlat
            Dim TieIndex As Integer
            Dim Obj As Object

            'Fill rectangle
            ArrayStep(k) = Step1 + k

            ' With several rows, the first pass runs to the last area of Area1's row and extends
            ' right to StepWidth + 20. The last pass starts at the first area of Area2's row and
            ' extends left by a quarter note width, and middle passes cover whole rows. SubXSpace
            ' and AddXSpace keep their values from one pass to the next.
            If StepCount > 0 Then
                If k = 0 Then
                    Area1A = Area1
                    Area2A = _
                        StepFirstArea(Step1 + 1) - 1
                    Rec = Area_Rectangle(Area2A, False)
                    AddXSpace = _
                        (StepWidth + 20) - Rec.X - Rec.Width
                ElseIf k = StepCount Then
                    Area1A = StepFirstArea(Step1 + k)
                    Area2A = Area2
                    Rec = Area_Rectangle(Area1A, False)
                    SubXSpace = NoteWidth / 4
                Else
                    Area1A = StepFirstArea(Step1 + k)
                    Area2A = StepFirstArea(Step1 + k + 1) - 1
                    Rec = Area_Rectangle(Area2A, False)
                    SubXSpace = NoteWidth / 2
                    AddXSpace = _
                        (StepWidth + 20) - Rec.X - Rec.Width
                End If
            Else
                Area1A = Area1
                Area2A = Area2
            End If
            Rec = Area_Rectangle(Area1A, Area2A)
            X1 = Rec.X - SubXSpace
            Y1 = Rec.Y
            X2 = Rec.Width + X1 + AddXSpace
            Y2 = Y1 + Rec.Height
            Score_Paint(X1, Y1, X2, Y2,
                clrScore, Canvas)

            'DRAW PAGE STAFF
            Dim LineCount As Integer
            Dim GroupCount As Integer
            ' Lines are 8 pixels apart, starting one pixel above GetScoreY. For GetScoreY = 100
            ' the first staff gets lines at 99, 107, 115, 123 and 131, and the second staff starts
            ' from GetScoreY(3, row).
            Y1 = GetScoreY(1, ArrayStep(k)) - 8 - 1
            For GroupCount = 1 To 2
                For LineCount = 1 To 5
                    Y1 += 8
                    'Draw line of score
                    flagGraphics.DrawLine(
                        Pen, X1 - 2, Y1, X2, Y1)
                Next
                Y1 = GetScoreY(3, ArrayStep(k)) - 8 - 1
            Next

            ' Count starts one before the range and ends one after Area2A, so a bar line right
            ' after the last area is drawn too. Example: 8 areas per bar and areas 5 to 8. Counts
            ' 4 to 8 stay in bar 1, and Count 9 enters bar 2, so ArrayVirticalLine(1, ...) is
            ' drawn.
            Dim Count As Integer = Area1A - 1
            Dim Bar1 As Integer = (Count - 1) \
                                  (Score.Resolution * Score.TimeSignature_Upper) + 1
            Dim Bar2 As Short

            While Count <= Area2A
                Count += 1
                Bar2 = (Count - 1) \
                   (Score.Resolution * Score.TimeSignature_Upper) + 1

                If Bar1 <> Bar2 Then
                    'Draw bar line
                    X1 = ArrayVirticalLine(Bar2 - 1, 1)
                    Y1 = ArrayVirticalLine(Bar2 - 1, 2)
                    X2 = ArrayVirticalLine(Bar2 - 1, 3)
                    Y2 = ArrayVirticalLine(Bar2 - 1, 4)
                    flagGraphics.DrawLine(Pen, X1, Y1, X2, Y2)
                    Bar1 = Bar2
                End If
            End While

            'Draw element
            For Area As Integer = Area1A To Area2A
                ' The current note is drawn in nColorCurrent and everything else in black.
                For k2 As Integer = 1 To colAreaNotesIndex(Area).Count
                    Index =
                        colAreaNotesIndex(Area).Item(k2)
                    With cNote
                        If .Visible(Index) Then
                            ObjX = .LocationX(Index)
                            ObjY = .LocationY(Index)
                            If Index = CurNoteIndex Then
                                Brush = nColorCurrent
                            Else
                                Brush = Brushes.Black
                            End If
                            If .PitchNumber(Index) > 0 Then
                                'Redraw note
                                Note_PaintFlag(.NotesName(Index),
                                               ObjX, ObjY,
                                               Canvas, Brush)
                            Else
                                'Redraw rest
                                Rest_PaintFlag(.NotesName(Index),
                                               ObjX, ObjY,
                                               Canvas, Brush)
                            End If
                            If .Dot(Index) > 0 Then _
                                Dot_Paint(Index,
                                          .Dot(Index),
                                          Canvas,
                                          nColorCurrent)
                            SubLine(Canvas, Index)
                        End If
                    End With
                Next
                For Each SharpFlat In colSharpFlat
                    With SharpFlat
                        If .Visible And .Area = Area Then
                            cSharpFlat.Draw(.Name, .Color, .Parent, .LocationX, .LocationY)
                        End If
                    End With
                Next
                ' A tie is drawn for every area inside its span from Tie(TieIndex) to AreaE, so a
                ' tie over several areas is drawn more than once in one call.
                For Each Obj In colTies
                    TieIndex = Obj.tIndex
                    If TieIndex > 0 Then
                        With Tie
                            If .Enabled(TieIndex) And
                                .AreaE(TieIndex) >= Area And
                                Tie(TieIndex) <= Area Then
                                .Draw_Tie(TieIndex, Canvas)
                            End If
                        End With
                    End If
                Next
            Next
        Next k
        ' The bitmap is shown once, after all passes.
        Canvas.BackgroundImage = flagScore
        Canvas.Invalidate()

    End Sub

    ''' <summary>
    ''' Redraws the staff lines and all symbols of the whole bar containing Area, on Area's step
    ''' row. The lines extend 2 pixels past the bar rectangle on each side. No background is filled
    ''' here; lines and symbols are drawn over what flagScore already holds. Notes are colored as in
    ''' the two-area overload.
    ''' </summary>
    Public Sub Area_ReDraw(ByVal Area As Integer)

        Dim ObjX, ObjY As Single
        Dim Brush As Brush
        Dim Pen As Pen = Pens.Black
        Dim Canvas As PictureBox = fMain.picScore
        Dim Step1 As Integer = GetSteps(NotesAreaY(Area, 60))

        Dim Rectangle As Rectangle = _
            Area_Rectangle(Area)
        Dim Index, NotesCount, Bar1, BardeArea As Integer
        Dim SubXSpace, X1, Y1, X2, Y2 As Single
        Dim SharpFlat As SharpFlat

        'Fill rectangle
        SubXSpace = 2
        X1 = Rectangle.X
        Y1 = GetScoreY(1, Step1) - 8 - 1
        X2 = Rectangle.Width + X1
        Y2 = Rectangle.Height + Y1

        'DRAW PAGE STAFF
        Dim LineCount As Integer
        Dim GroupCount As Integer
        For GroupCount = 1 To 2
            For LineCount = 1 To 5
                Y1 += 8
                'Draw line of score
                flagGraphics.DrawLine(Pen, X1 - 2, Y1, X2 + 2, Y1)
            Next
            Y1 = GetScoreY(3, Step1) - 8 - 1
        Next

        'FIRST AREA OF THE BAR
        BardeArea = Area
        ' Walks back to the bar's first area. For the first bar, GetBar(0) returns 0, which stops
        ' the walk at area 1.
        Bar1 = GetBar(Area)
        While GetBar(BardeArea) = Bar1
            BardeArea -= 1
        End While
        BardeArea += 1

        'Draw element
        While GetBar(BardeArea) = Bar1

            ' Each area of the bar is drawn in turn, until GetBar reports the next bar.
            NotesCount = colAreaNotesIndex(BardeArea).Count
            For k2 As Integer = 1 To NotesCount
                Index = colAreaNotesIndex(BardeArea).Item(k2)
                With cNote
                    If .Visible(Index) Then
                        ObjX = .LocationX(Index)
                        ObjY = .LocationY(Index)
                        If Index = CurNoteIndex Then
                            Brush = nColorCurrent
                        Else
                            Brush = Brushes.Black
                        End If
                        If .PitchNumber(Index) > 0 Then
                            'Redraw note
                            Note_PaintFlag(.NotesName(Index),
                                           ObjX, ObjY,
                                           Canvas, Brush)
                        Else
                            'Redraw rest
                            Rest_PaintFlag(.NotesName(Index),
                                           ObjX, ObjY,
                                           Canvas, Brush)
                        End If
                        If .Dot(Index) > 0 Then _
                            Dot_Paint(Index,
                                      .Dot(Index),
                                      Canvas,
                                      nColorCurrent)
                        SubLine(Canvas, Index)
                    End If
                End With
            Next
            For Each SharpFlat In colSharpFlat
                With SharpFlat
                    If .Visible And .Area = BardeArea Then
                        cSharpFlat.Draw(.Name, .Color, .Parent, .LocationX, .LocationY)
                    End If
                End With
            Next
            Dim Obj As Object
            Dim TieIndex2 As Integer
            ' Same tie span test as in the two-area overload.
            For Each Obj In colTies
                TieIndex2 = Obj.tIndex
                If TieIndex2 > 0 Then
                    With Tie
                        If .Enabled(TieIndex2) And
                            .AreaE(TieIndex2) >= BardeArea And
                            Tie(TieIndex2) <= BardeArea Then
                            .Draw_Tie(TieIndex2, Canvas)
                        End If
                    End With
                End If
            Next
            BardeArea += 1
        End While
        Canvas.BackgroundImage = flagScore
        Canvas.Invalidate()

    End Sub


    ''' <summary>
    ''' Clears the strip around a note, redraws the staff there, then redraws every note, rest,
    ''' sharp/flat and tie in the affected areas. Ties on the note are disabled and unlinked from
    ''' both of their notes, and the strip widens to cover them; without ties it runs from the bar's
    ''' first area to the note. Redrawn pitched notes go through Note_PreSet, which rewrites their
    ''' name, voice, dot and duration. With PreNotes set, each is followed by PreNotesChange.
    ''' </summary>
    Public Sub Note_Erase(ByVal Index As Integer,
                          ByVal PreNotes As Boolean,
                          ByVal Canvas As PictureBox)

        Dim LocationX, LocationY As Single
        Dim NoteArea As Short
        Dim StartArea As Short
        Dim TieArea As Short
        Dim PreNoteVoice As Short
        Dim FlagScore As Integer
        Dim FlagTieIncluide As Integer
        Dim X1, AddX, X2, Width2 As Single
        Dim PaintX1, PaintY1, PaintX2, PaintY2 As Single
        Dim Pen As Pen = Pens.Black

        'GRAPHICS
        If Canvas.Parent.Name = "picChord" Then
            ' The chord canvas is cleared in light yellow and any other canvas in white.
            ScoreBrush = Brushes.LightYellow
        Else
            ScoreBrush = Brushes.White
        End If
        LocationX = cNote.LocationX(Index)
        LocationY = cNote.LocationY(Index)
        ' The area and row are recomputed from the stored location rather than read from cNote.
        NoteArea = NotesArea(LocationX, LocationY)
        Dim Step1 As Integer = GetSteps(LocationY)
        Dim Height As Single = PositionY(MinPosition, Step1) -
                               PositionY(MaxPosition, Step1) + 64

        'TIES
        With cNote
            Dim TieIndexPre As Integer = .TieIndexPre(Index)
            Dim TieIndex As Integer = .TieIndex(Index)
            If TieIndex > 0 Or TieIndexPre > 0 Then
                ' With only an incoming tie, the strip runs from the tie's first note to this
                ' note, and the tie is disabled with both ends unlinked.
                If TieIndexPre > 0 And
                   TieIndex = 0 Then

                    Tie.Enabled(TieIndexPre) = False
                    .TieIndexPre(Index) = 0
                    .TieIndex(Tie.NoteIndex1(
                              TieIndexPre)) = 0
                    ' A tie across rows is erased in two parts. The first runs to the end of the
                    ' previous row at StepWidth + 20, and the second covers the end note on the
                    ' following row. FlagScore -1 moves the first part up to the previous row.
                    If Tie.MultiSteps(TieIndexPre) Then
                        Dim SubX As Single
                        SubX = _
                            .LocationX(Tie.NoteIndex1(TieIndexPre))
                        X1 = SubX - NoteWidth / 2
                        AddX = StepWidth + 20 - X1
                        X2 = .LocationX(Tie.NoteIndex2(TieIndexPre)) - NoteWidth / 2
                        Width2 = .LocationX(Tie.NoteIndex2(TieIndexPre)) +
                                 NoteWidth / 2 - X2
                        StartArea = GetAreaNumber(
                            Tie.NoteIndex1(TieIndexPre))
                        TieArea = NoteArea
                        FlagScore = -1
                        FlagTieIncluide = 1
                    Else
                        X1 = _
                        .LocationX(Tie.NoteIndex1(TieIndexPre)) _
                            - NoteWidth / 2
                        AddX = LocationX +
                               NoteWidth / 2 - X1
                        StartArea = GetAreaNumber(
                            Tie.NoteIndex1(TieIndexPre))
                        TieArea = NoteArea
                    End If

                ElseIf TieIndexPre > 0 And
                   TieIndex > 0 Then
                    ' With both ties, both are disabled and all four links are cleared; the strip
                    ' spans from the incoming tie's first note to the outgoing tie's last note.
                    .TieIndex(Tie.NoteIndex1(TieIndexPre)) = 0
                    Tie.Enabled(TieIndexPre) = False
                    .TieIndexPre(Index) = 0
                    Tie.Enabled(TieIndex) = False
                    .TieIndex(Index) = 0
                    .TieIndexPre(Tie.NoteIndex2(TieIndex)) = 0
                    If Tie.MultiSteps(TieIndexPre) Then
                        Dim X As Single
                        X = .LocationX(Tie.NoteIndex1(TieIndexPre))
                        X1 = X - NoteWidth / 2
                        AddX = StepWidth + 20 - X1
                        X2 = .LocationX(Tie.NoteIndex1(TieIndex)) - NoteWidth / 2
                        Width2 = .LocationX(Tie.NoteIndex2(TieIndex)) +
                                 NoteWidth / 2 - X2
                        StartArea = GetAreaNumber(
                            Tie.NoteIndex1(TieIndexPre))
                        TieArea = GetAreaNumber(
                            Tie.NoteIndex2(TieIndex))
                        FlagScore = -1
                        FlagTieIncluide = 1
                    Else
                        If Tie.MultiSteps(TieIndex) Then
                            X1 = .LocationX(Tie.NoteIndex1(TieIndexPre)) _
                                - NoteWidth / 2
                            AddX = StepWidth + 20 - X1
                            X2 = .LocationX(Tie.NoteIndex2(TieIndex)) - NoteWidth / 2
                            Width2 = .LocationX(Tie.NoteIndex2(TieIndex)) +
                                     NoteWidth / 2 - X2
                            StartArea = GetAreaNumber(
                                Tie.NoteIndex1(TieIndexPre))
                            TieArea = GetAreaNumber(
                                Tie.NoteIndex2(TieIndex))
                            FlagTieIncluide = 1
                        Else
                            X1 = _
                            .LocationX(Tie.NoteIndex1(TieIndexPre)) _
                                - NoteWidth / 2
                            AddX = .LocationX(Tie.NoteIndex2(TieIndex)) +
                                    NoteWidth / 2 - X1
                            StartArea = GetAreaNumber(
                                Tie.NoteIndex1(TieIndexPre))
                            TieArea = GetAreaNumber(
                                Tie.NoteIndex2(TieIndex))
                        End If
                    End If
                ElseIf TieIndexPre = 0 And
                    TieIndex > 0 Then
                    ' With only an outgoing tie, the strip starts at this note and ends at the
                    ' tie's second note. A second part on the next row is added when the tie
                    ' crosses rows.
                    Tie.Enabled(TieIndex) = False
                    .TieIndex(Index) = 0
                    .TieIndexPre(Tie.NoteIndex2(TieIndex)) = 0
                    If Tie.MultiSteps(TieIndex) Then
                        X1 = _
                        LocationX - NoteWidth / 2
                        AddX = StepWidth + 20 - X1
                        X2 = .LocationX(Tie.NoteIndex2(TieIndex)) - NoteWidth / 2
                        Width2 = .LocationX(Tie.NoteIndex2(TieIndex)) +
                                 NoteWidth / 2 - X2
                        StartArea = NoteArea
                        TieArea = _
                            GetAreaNumber(Tie.NoteIndex2(TieIndex))
                        FlagTieIncluide = 1
                    Else
                        X1 = _
                        LocationX - NoteWidth / 2
                        AddX = .LocationX(Tie.NoteIndex2(TieIndex)) +
                               NoteWidth / 2 - X1
                        StartArea = NoteArea
                        TieArea = _
                            GetAreaNumber(Tie.NoteIndex2(TieIndex))
                    End If
                End If
            Else
                'Set erase
                If cNote(Index) Mod ( _
                    Score.TimeSignature_Upper * Score.Resolution) = 1 Then

                    ' A note in the bar's first area needs only its own width cleared.
                    X1 = LocationX - NoteWidth / 2
                    AddX = NoteWidth
                    StartArea = NoteArea
                    TieArea = NoteArea
                Else
                    ' Otherwise the strip starts at the bar's first area. Example: 8 areas per bar
                    ' and area 11 give PositionMod 3, so StartArea is 9 and the strip runs from
                    ' area 9's left edge to area 11's right edge.
                    Dim PositionMod As Integer =
                        ((cNote(Index) - 1) Mod (Score.TimeSignature_Upper * Score.Resolution)) + 1

                    X1 = NotesAreaX(NoteArea - PositionMod + 1) - NoteWidth / 2
                    AddX = NotesAreaX(NoteArea) - _
                           NotesAreaX(NoteArea - PositionMod + 1) + NoteWidth
                    StartArea = NoteArea - PositionMod + 1
                    TieArea = NoteArea
                End If
            End If
        End With
        Dim Step2 As Integer = Step1 + FlagScore
        Dim LinExt As Short = 9
        ' The strip is widened 9 pixels to the left, and its height matches Area_Rectangle.
        PaintX1 = X1 - LinExt
        PaintY1 = GetScoreY(1, Step1 + FlagScore) - 8 - 1
        PaintX2 = PaintX1 + AddX + LinExt
        'GRAPHICS
        If FlagTieIncluide > 0 Then
            ' When a second part exists, the first part's fill is one pixel wider, but its staff
            ' lines stop one pixel shorter.
            AddX += 1
            PaintX2 -= 1
        End If
        Dim RectY As Single = PositionY(MaxPosition, Step2) - 32
        Dim clipRect As New Rectangle(CInt(PaintX1),
                                      CInt(RectY),
                                      CInt(AddX + LinExt),
                                      CInt(Height))

        flagGraphics.FillRectangle(ScoreBrush, clipRect)

        For GroupCount As Integer = 1 To 2
            For LineCount As Integer = 1 To 5
                'Draw page score...
                PaintY1 += 8
                flagGraphics.DrawLine(
                    Pen, PaintX1 - 2, PaintY1, PaintX2 + 2, PaintY1)
            Next
            PaintY1 = GetScoreY(3, Step2) - 8 - 1
        Next

        ' The part on the next row is filled with white whatever ScoreBrush is, starting 10 pixels
        ' left of the end note's edge.
        If FlagTieIncluide > 0 Then
            'Erase the tied part on the next step
            PaintX1 = X2 - 10
            PaintY1 = GetScoreY(1, Step2 + FlagTieIncluide) - 8 - 1
            PaintX2 = PaintX1 + Width2 + 10
            RectY = PositionY(MaxPosition, Step2 + FlagTieIncluide) - 32
            clipRect = New Rectangle(CInt(PaintX1),
                                     CInt(RectY),
                                     CInt(Width2 + LinExt),
                                     CInt(Height))
            flagGraphics.FillRectangle(Brushes.White, clipRect)
            For GroupCount As Integer = 1 To 2
                For LineCount As Integer = 1 To 5
                    PaintY1 += 8
                    flagGraphics.DrawLine(
                        Pen, PaintX1, PaintY1, PaintX2, PaintY1)
                Next
                PaintY1 = GetScoreY(3, Step2 + FlagTieIncluide) - 8 - 1
            Next
        End If

        'Near bar line
        Dim BarC1, BarC2, BarC3 As Short
        ' Same bar-line walk as Area_ReDraw: counts run from StartArea - 1 to TieArea + 1, and the
        ' stored line is drawn each time the bar number changes.
        BarC1 = StartArea - 1
        BarC2 = _
            (BarC1 - 1) \ (Score.Resolution * Score.TimeSignature_Upper) + 1
        While BarC1 <= TieArea
            BarC1 += 1
            BarC3 = (BarC1 - 1) \ (Score.Resolution * Score.TimeSignature_Upper) + 1
            If BarC2 <> BarC3 Then
                PaintX1 = ArrayVirticalLine(BarC3 - 1, 1)
                PaintY1 = ArrayVirticalLine(BarC3 - 1, 2)
                PaintX2 = ArrayVirticalLine(BarC3 - 1, 3)
                PaintY2 = ArrayVirticalLine(BarC3 - 1, 4)
                'GRAPHICS
                flagGraphics.DrawLine(Pen, PaintX1, PaintY1, PaintX2, PaintY2)
                BarC2 = BarC3
            End If
        End While

        'Draw element
        Dim Index1 As Integer
        For Area As Integer = StartArea To TieArea
            For k2 As Integer = 1 To colAreaNotesIndex(Area).Count
                Index1 = colAreaNotesIndex(Area).Item(k2)
                With cNote
                    If cNote.Visible(Index1) Then
                        LocationX = .LocationX(Index1)
                        LocationY = .LocationY(Index1)
                        ' A negative voice is passed as 0 so Note_PreSet works the voice out
                        ' again; a positive voice is kept.
                        If .PitchNumber(Index1) > 0 Then
                            'Redraw note
                            If .Voice(Index1) < 0 Then
                                PreNoteVoice = CShort(Note_PreSet(Index1, LocationX, LocationY, 0, Canvas))
                            Else
                                PreNoteVoice = CShort(Note_PreSet(Index1, LocationX, LocationY, .Voice(Index1), Canvas))
                            End If
                        Else
                            'Redraw rest
                            Rest_PaintFlag(.NotesName(Index1),
                                           LocationX, LocationY,
                                           Canvas, Brushes.Black)
                        End If
                        ' Runs for each visible note in the range, so the previous same-voice note
                        ' of each one is refitted.
                        If PreNotes Then PreNotesChange(Index1, PreNoteVoice, Canvas)
                    End If
                End With
            Next
        Next
        'Draw SharpFlat object.
        Dim SharpFlat As SharpFlat
        ' Sharps and flats whose area lies in StartArea..TieArea are redrawn; ties below use the
        ' same span test as Area_ReDraw.
        For Each SharpFlat In colSharpFlat
            With SharpFlat
                If .Visible And
                   .Area >= StartArea And
                   .Area <= TieArea Then
                    cSharpFlat.Draw(.Name, .Color, .Parent, .LocationX, .LocationY)
                End If
            End With
        Next
        Dim Obj As Object
        Dim TieIndex3 As Integer
        For Each Obj In colTies
            TieIndex3 = Obj.tIndex
            If TieIndex3 > 0 Then
                With Tie
                    If .Enabled(TieIndex3) And
                        .AreaE(TieIndex3) >= StartArea And
                        Tie(TieIndex3) <= TieArea Then
                        .Draw_Tie(TieIndex3, Canvas)
                    End If
                End With
            End If
        Next

    End Sub

    ''' <summary>
    ''' Shows or hides a note, but only when its Visible state differs from Value. Showing paints
    ''' the glyph in black at its stored place. Hiding erases it through Note_Erase with PreNotes
    ''' set, before Visible is cleared.
    ''' </summary>
    Private Sub Note_Visible(ByVal Value As Boolean,
                             ByVal Index As Integer)

        Dim LocationX, LocationY As Single
        Dim NoteName As String
        Dim Canvas As PictureBox

        With cNote
            If .Visible(Index) <> Value Then
                Canvas = fMain.picScore
                NoteName = cNote.NotesName(Index)
                If Value Then
                    LocationX = .LocationX(Index)
                    LocationY = .LocationY(Index)
                    Note_PaintFlag(NoteName,
                                   LocationX, LocationY,
                                   Canvas, Brushes.Black)
                    .Visible(Index) = True
                Else
                    Note_Erase(Index, True, Canvas)
                    .Visible(Index) = False
                End If
            End If
        End With
    End Sub

#Region " Load "

    ''' <summary>
    ''' Registers a new note without drawing it. It takes the next index after MaxNotesIndex and
    ''' adds a clsNotes keyed by the index text. It then names the note, marks it enabled and
    ''' visible, and appends the index to Area's list. The caller must set the area (cNote(Index) =
    ''' Area), position, voice and location, as RestNew and RestToRest do.
    ''' </summary>
    Public Function Load(ByVal NoteName As String,
                         ByVal Area As Integer) As Integer

        ' Indexes only grow; Note_Delete lowers NotesCount but never MaxNotesIndex, so deleted
        ' numbers are not reused.
        MaxNotesIndex += 1
        Dim Index As Integer = MaxNotesIndex
        Dim NewNote As New clsNotes(Index)
        colNotes.Add(NewNote, CStr(Index))
        With NewNote
            .NotesName(Index) = NoteName
            .Enabled(Index) = True
            .Visible(Index) = True
        End With
        colAreaNotesIndex(Area).Add(Index)

        Return Index

    End Function

    ''' <summary>
    ''' Registers and paints a new note at (X, Y). The area comes from NotesArea, the bar from the
    ''' area (8 areas per bar put area 9 in bar 2) and the step row from Y. It also assigns the new
    ''' object to the shared cNote, so later cNote calls refer to it.
    ''' </summary>
    Public Function Load(ByVal NoteName As String,
                         ByVal X As Single,
                         ByVal Y As Single,
                         ByVal Canvas As PictureBox,
                         ByVal NoteColor As Brush) As Integer

        MaxNotesIndex += 1
        Dim Index As Integer = MaxNotesIndex
        Dim NewNote As New clsNotes(Index)
        colNotes.Add(NewNote, CStr(Index))
        cNote = NewNote
        With NewNote
            NewNote(Index) = NotesArea(X, Y)
            .LocationX(Index) = X
            .LocationY(Index) = Y
            .NotesName(Index) = NoteName
            .Enabled(Index) = True
            .Visible(Index) = True
            .Bar(Index) = (NewNote(Index) - 1) \
                (Score.TimeSignature_Upper * Score.Resolution) + 1
            .Steps(Index) = GetSteps(Y)
            colAreaNotesIndex(NewNote(Index)).Add(Index)
        End With
        Note_PaintFlag(NoteName, X, Y, Canvas, NoteColor)

        Return Index

    End Function

#End Region

#Region " Mouse "

    ''' <summary>
    ''' Starts a drag. Index 0 means a new note: the free voice of the matching pair in CurArea is
    ''' chosen and BadPosition is checked for that voice and for voice 0. A temporary "W" is then
    ''' loaded at the area's X in nColorTemp. For an existing unlocked pitched note, a position
    ''' above MaxPosition is refused with a message. Then the index and position are saved for
    ''' MouseUp, the other notes of CurArea turn gray and the note's sharp/flat is hidden.
    ''' </summary>
    Public Sub MouseDown(ByVal X As Single,
                         ByVal Y As Single,
                         ByVal Canvas As PictureBox,
                         ByVal Index As Integer)

        Dim IsFull As Boolean
        Dim Area As Short
        Dim VoiceUsed(4) As Boolean
        Dim Position As Short = GetPosition(Y)
        Dim NewVoice As Short = 0
        Dim BadValue2 As Short
        Dim BadValue As Integer

        ' A pending keyboard insertion is finished first.
        If CurInsertArea > 0 Then frmBase.FinishKeyPress(True)
        If Index = 0 Then
            For k As Integer = 1 To 4
                VoiceUsed(k) = CurrentArea(CurArea, CShort(k))
            Next
            ' Both voices of the pair in use means the area is full. With one in use, NewVoice is
            ' the other; with none, NewVoice stays 0.
            If Position >= 35 Then
                If VoiceUsed(3) Then
                    If VoiceUsed(4) Then
                        IsFull = True
                    Else
                        NewVoice = 4
                    End If
                Else
                    If VoiceUsed(4) Then NewVoice = 3
                End If
            Else
                If VoiceUsed(1) Then
                    If VoiceUsed(2) Then
                        IsFull = True
                    Else
                        NewVoice = 2
                    End If
                Else
                    If VoiceUsed(2) Then NewVoice = 1
                End If
            End If
            BadValue = BadPosition(Position, NotesArea(X, Y), NewVoice)
            ' A full area is reported as code 5 before any BadPosition result, although BadValue
            ' was computed first.
            If IsFull Then
                RangeError(5)
                Exit Sub
            End If
            If BadValue > 0 Then
                RangeError(BadValue)
                Exit Sub
            End If
            BadValue2 = BadPosition(Position, NotesArea(X, Y), 0)
            If BadValue2 > 0 Then
                RangeError(BadValue2)
                Exit Sub
            End If
            Index = Load("W", NotesAreaX(NotesArea(X, Y)), Y, Canvas, nColorTemp)
            Canvas.Cursor = Cursors.Hand
        Else
            ' The MaxPosition limit applies only to unlocked pitched notes; rests and locked notes
            ' pass.
            If Not (cNote.Locked(Index) Or cNote.PitchNumber(Index) = 0) Then
                If Position > MaxPosition Then
                    frmBase.Message(fMessage.StringWord(203), Color.Black, False)
                    Exit Sub
                End If
            End If
        End If

        ' Graying uses CurArea, not the dragged note's own area.
        Area = CurArea
        mClickIndex = Index
        UnDoPosition = cNote.Position(Index)
        For k As Integer = 1 To colAreaNotesIndex(Area).Count
            Dim ObjIndex As Integer = colAreaNotesIndex(Area).Item(k)
            Dim NoteIndex As Integer = cNote.NoteIndex(ObjIndex)
            If NoteIndex <> Index Then ChangeNotesColor(NoteIndex, Brushes.Gray, Canvas)
        Next
        If cNote.LinkItem(Index) > 0 Then
            cSharpFlat.HalfVisible(cNote.LinkItem(Index), False)
            ' UnDoPitchNumber stores the position, not a pitch. MouseUp compares it with the final
            ' position to decide whether the sharp/flat stays.
            UnDoPitchNumber = cNote.Position(Index)
        End If

    End Sub

    ''' <summary>
    ''' Moves the dragged note (mClickIndex) vertically to Y, updates its position and redraws its
    ''' area; X is ignored. StaticCount counts move events, and MouseUp resets it.
    ''' </summary>
    Public Sub MouseMove(ByVal X As Single,
                         ByVal Y As Single,
                         ByVal Canvas As PictureBox)

        Dim Index As Integer = mClickIndex
        StaticCount += 1
        cNote.LocationY(Index) = Y
        cNote.Position(Index) = GetPosition(Y)
        fMain.Area_ReDraw(cNote(Index))

    End Sub

    ''' <summary>
    ''' Ends a drag. The position is clamped to MinPosition..MaxPosition with a beep. A position
    ''' rejected by BadPosition or BadPositionUD falls back to UnDoPosition; if that is 0, nothing
    ''' is stored. Otherwise the pitch, position and location are written, the sharp/flat is kept or
    ''' deleted, and the voice is settled. The note is then laid out and redrawn, one of its ties is
    ''' deleted, its pitch is played, and Correct and SetEdit run.
    ''' </summary>
    Public Sub MouseUp(ByVal X As Single,
                       ByVal Y As Single,
                       ByVal Canvas As PictureBox)

        Dim OtherIndex As Integer
        Dim Index As Integer = mClickIndex
        Dim Position As Short = GetPosition(Y)
        Dim Area As Integer
        Dim BadValue As Short
        Dim IsBadUD As Boolean
        Dim Layer As Integer
        Dim PitchNumber As Short
        Dim NewLocationY As Single
        Dim Steps As Integer
        Dim Voice As Short
        Dim ObjVoice As Short

        If Index > 0 Then
            With cNote
                Area = cNote(Index)
                Steps = .Steps(Index)
                NewLocationY = Y
                Layer = .Layer(Index)
                Voice = .Voice(Index)
                ' The clamped Y is rebuilt from the position on the note's own step row.
                If Position > MaxPosition Then
                    Position = MaxPosition
                    NewLocationY = PositionY(Position, Steps)
                    Beep()
                ElseIf Position < MinPosition Then
                    Position = MinPosition
                    NewLocationY = PositionY(Position, Steps)
                    Beep()
                End If
                PitchNumber = GetPitchNumber(Position, False, Area)
                BadValue = BadPosition(Position, Area, Voice)
                IsBadUD = BadPositionUD(Position, Area, Voice)
                If BadValue > 0 Or IsBadUD Then
                    Position = UnDoPosition
                    NewLocationY = PositionY(Position, Steps)
                    Beep()
                    If Position = 0 Then Exit Sub
                End If
                .Visible(Index) = True
                .PitchNumber(Index) = GetPitchNumber(Position, False, Area)
                .Position(Index) = Position
                .LocationX(Index) = X
                .LocationY(Index) = NewLocationY
                mClickIndex = 0
                ' Returning to the original position keeps the sign, so its UpDown is added to the
                ' plain pitch. Any other position drops the sign and its link.
                If .LinkItem(Index) > 0 Then
                    If .Position(Index) = UnDoPitchNumber Then
                        cSharpFlat.HalfVisible(cNote.LinkItem(Index), True)
                        ' The sign stays, so it shifts the position's pitch again.
                        .PitchNumber(Index) += CType(colSharpFlat.Item(.LinkItem(Index)), SharpFlat).UpDown
                    Else
                        cSharpFlat.Delete(.LinkItem(Index), Canvas)
                        .LinkItem(Index) = 0
                    End If
                    UnDoPitchNumber = 0
                End If
                ' An unpinned note may take the voice shown on fIndicator; otherwise
                ' Note_PreSet(Index, 0) works it out.
                If .Voice(Index) <= 0 Then
                    If fIndicator.lblVoice.Visible Then FixVoice(CShort(fIndicator.lblVoice.Tag), Index)
                    Voice = CShort(Note_PreSet(Index, 0))
                    For k As Integer = 1 To colAreaNotesIndex(Area).Count
                        Dim ObjIndex As Integer = colAreaNotesIndex(Area).Item(k)
                        ObjVoice = GetVoice(ObjIndex)
                        ' The partner voice is V - (1 - (V Mod 2) * 2), mapping 3 to 4, 4 to 3, 1
                        ' to 2 and 2 to 1. The first other unpinned note whose computed voice is
                        ' the partner's is refitted below with that voice, so the two notes keep
                        ' distinct voices of the pair.
                        If ObjIndex <> Index And
                           cNote.Voice(ObjIndex) <= 0 And
                           ObjVoice = Voice - (1 - (Voice Mod 2) * 2) Then

                            OtherIndex = ObjIndex
                            Exit For
                        End If
                    Next
                    ' PreNotesChange runs after Note_PreSet has stored the voice. The previous
                    ' note's new duration is measured up to the next note of that voice.
                    HalfCheck(Index, Canvas)
                    PasteAfter(Index)
                    PreNotesChange(Index, Voice)
                    If OtherIndex > 0 Then
                        Voice = CShort(Note_PreSet(OtherIndex, CShort(Voice - (1 - (Voice Mod 2) * 2))))
                        PreNotesChange(OtherIndex, Voice)
                    End If
                    fMain.Area_ReDraw(Area)
                Else
                    Note_PreSet(Index, .Voice(Index))
                    HalfCheck(Index, Canvas)
                    PasteAfter(Index)
                    fMain.Area_ReDraw(Area)
                End If
                ' Only one tie is deleted: the outgoing one if present, else the incoming one.
                If .TieIndex(Index) > 0 Then
                    Tie.Delete(.TieIndex(Index), Canvas)
                ElseIf .TieIndexPre(Index) > 0 Then
                    Tie.Delete(.TieIndexPre(Index), Canvas)
                End If
                ' The new pitch is sounded through fControl.OneNotePlay, with 500 as its second
                ' argument.
                fControl.OneNotePlay(cNote.PitchNumber(Index), 500)
                Canvas.BackgroundImage = flagScore
                Canvas.Invalidate()
            End With
            fMain.Correct(Index)
            SetEdit(True)
        End If
        StaticCount = 0

    End Sub

#End Region

#Region " Paint Note. "

    ''' <summary>
    ''' Restores the canvas under a note by copying the NoteWidth × NoteHeight block of flagScore
    ''' centred on (X, Y) straight onto the canvas. Source and target rectangles are the same, so
    ''' bitmap and canvas share coordinates. The temporary Graphics is disposed at once.
    ''' </summary>
    Private Sub Note_ReDraw(ByVal X As Single,
                            ByVal Y As Single,
                            ByVal Canvas As PictureBox)

        Dim Graphics As Graphics = Canvas.CreateGraphics
        Dim clipRect As New Rectangle(CInt(X - NoteWidth / 2),
                                      CInt(Y - NoteHeight / 2),
                                      CInt(NoteWidth),
                                      CInt(NoteHeight))
        Graphics.DrawImage(flagScore, clipRect, clipRect, GraphicsUnit.Pixel)
        Graphics.Dispose()

    End Sub

    ''' <summary>
    ''' Only stores the new location; nothing is drawn.
    ''' </summary>
    Public Sub Move(ByVal Index As Integer,
                    ByVal X As Single,
                    ByVal Y As Single,
                    ByVal Color As Brush)

        Dim NoteName = cNote.NotesName(Index)
        Dim Canvas As PictureBox = fMain.picScore

        With cNote
            .LocationX(Index) = X
            .LocationY(Index) = Y
        End With

    End Sub

    ''' <summary>
    ''' Shifts a rest vertically by Value pixels and redraws its area.
    ''' </summary>
    Public Sub Rest_Move(ByVal Index As Integer,
                         ByVal Value As Integer)

        With cNote
            .LocationY(Index) += Value
        End With
        fMain.Area_ReDraw(cNote(Index))

    End Sub

    ''' <summary>
    ''' Moves a note to Position on its current step row. The pitch and Y follow the position while
    ''' X stays, and the sharp/flat and one tie are deleted. The note is then rebuilt, checked and
    ''' laid out as in MouseUp, and its area is redrawn.
    ''' </summary>
    Public Sub Note_Move(ByVal Index As Integer,
                         ByVal Position As Short)


        Dim SubX As Single
        Dim Voice As Short
        Dim LocationX As Single = cNote.LocationX(Index) ' Note's X.
        Dim LocationY As Single =
            PositionY(Position,
            GetSteps(cNote.LocationY(Index))) 'Note's new Y.

        'GRAPHICS
        Dim Canvas As PictureBox = fMain.picScore
        'Set new note's location values.
        With cNote
            .PitchNumber(Index) =
                GetPitchNumber(Position, False, cNote(Index))
            .Position(Index) = Position
            .LocationX(Index) = LocationX - SubX
            .LocationY(Index) = LocationY
            Voice = .Voice(Index)
            'Delete sharp or flat, if any.
            If .LinkItem(Index) > 0 Then
                cSharpFlat.Delete(.LinkItem(Index),
                                  fMain.picScore)
            End If
            If .TieIndex(Index) > 0 Then
                'Delete Note Tie
                Tie.Delete(.TieIndex(Index), Canvas)
            ElseIf .TieIndexPre(Index) > 0 Then
                Tie.Delete(.TieIndexPre(Index), Canvas)
            End If
            ' A stored voice of 0 or less makes Note_PreSet work the voice out again.
            Note_PreSet(Index, Voice)
            HalfCheck(Index, Canvas)
            PasteAfter(Index)
            Dim Area As Integer = cNote(Index)
            fMain.Area_ReDraw(Area)
        End With

    End Sub

    ''' <summary>
    ''' Draws a rest glyph with fRest, using the shared StringFormat and a zero-size layout
    ''' rectangle at (X, Y + 1). "u" and "i" also get a horizontal line one pixel above Y, 13 and 16
    ''' pixels long. The pen is built from the brush and disposed afterwards.
    ''' </summary>
    Public Sub Rest_PaintFlag(ByVal RestName As String,
                              ByVal X As Single,
                              ByVal Y As Single,
                              ByVal Canvas As PictureBox,
                              ByVal Color As Brush)

        Dim clipRect As New Rectangle(CInt(X),
                                      CInt(Y + 2 - 1),
                                      0, 0)
        flagGraphics.DrawString(RestName, fRest, Color, clipRect, StringFormat)

        Dim Pen As New Pen(Color, 1)
        Select Case RestName
            Case "u"
                flagGraphics.DrawLine(Pen,
                    X - 7, Y - 1, X + 6, Y - 1)
            Case "i"
                flagGraphics.DrawLine(Pen,
                    X - 9, Y - 1, X + 7, Y - 1)
        End Select
        Pen.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a note glyph with fNote on the bitmap, two pixels below Y; nothing reaches the screen
    ''' until the canvas is refreshed.
    ''' </summary>
    Public Sub Note_PaintFlag( _
        ByVal NoteName As String, _
        ByVal X As Single, _
        ByVal Y As Single, _
        ByVal Canvas As PictureBox, _
        ByVal Color As Brush)

        Dim clipRect As New Rectangle(CInt(X),
                                      CInt(Y + 2), 0, 0)
        flagGraphics.DrawString(NoteName, fNote, Color, clipRect, StringFormat)

    End Sub

    ''' <summary>
    ''' Draws the same glyph straight onto the canvas through CreateGraphics instead of flagScore.
    ''' It is therefore lost the next time the canvas repaints from its background image.
    ''' </summary>
    Public Sub Note_Paint( _
                          ByVal NoteName As String,
                          ByVal X As Single,
                          ByVal Y As Single,
                          ByVal Canvas As PictureBox,
                          ByVal Color As Brush)

        Dim Graphics As Graphics = Canvas.CreateGraphics
        Dim clipRect As New Rectangle(CInt(X),
                                      CInt(Y + 2), 0, 0)
        Graphics.DrawString(NoteName, fNote, Color, clipRect, StringFormat)

        Graphics.Dispose()

    End Sub

    ''' <summary>
    ''' Applies the packed name string to a note and returns the voice used. User.FixLength picks
    ''' the base-voice overload of GetNoteName; otherwise the per-voice overload is used. A Voice of
    ''' 0 is taken from the string's second character minus 2, so "Q30.25" gives 1. FixedVoice ends
    ''' True only for voices above 0. This overload also sets X.
    ''' </summary>
    Public Function Note_PreSet(ByVal Index As Integer,
                                ByVal Voice As Short,
                                ByVal X As Single) As Integer

        Dim NoteName, NoteValue As String
        Dim NoteDot As Short

        'Text: Note name by standart keyboard characters.
        If User.FixLength Then
            NoteValue = GetNoteName(Index)
        Else
            NoteValue = GetNoteName(Index, Voice)
        End If
        'Note name
        NoteName = NoteValue.Substring(0, 1)
        'Note dot
        NoteDot = CShort(NoteValue.Substring(2, 1))
        'Note Voice ( or Level: Interval pitch)
        If Voice = 0 Then _
            Voice = CShort(NoteValue.Substring(1, 1)) - 2
        'Fill note properties.
        With cNote
            If Voice <= 0 Then
                .FixedVoice(Index) = False
            Else
                .FixedVoice(Index) = True
            End If

            .LocationX(Index) = X
            .NotesName(Index) = NoteName
            .Voice(Index) = Voice
            'Note Dot
            .Dot(Index) = NoteDot
            .Duration(Index) = CSng(NoteValue.Substring(3))
        End With

        Return Voice

    End Function

    ''' <summary>
    ''' Same as the overload above, without touching the location. The voice comes back boxed in an
    ''' Object, so callers convert it with CShort.
    ''' </summary>
    Public Function Note_PreSet(ByVal Index As Integer,
                                ByVal Voice As Short) _
    As Object

        Dim NoteName As String
        Dim NoteValue As String
        Dim NoteDot As Short

        'Text: Note name by standart keyboard characters.
        If User.FixLength Then
            NoteValue = GetNoteName(Index)
        Else
            NoteValue = GetNoteName(Index, Voice)
        End If
        NoteName = NoteValue.Substring(0, 1)
        'Note dot
        NoteDot = CShort(NoteValue.Substring(2, 1))
        'Note Voice ( or Level: Interval pitch)
        If Voice = 0 Then
            Voice = _
                CShort(NoteValue.Substring(1, 1)) - 2
        End If
        With cNote
            'Fill note properties.
            If Voice <= 0 Then
                .FixedVoice(Index) = False
            Else
                .FixedVoice(Index) = True
            End If

            .NotesName(Index) = NoteName
            .Voice(Index) = Voice
            'Note Dot
            .Dot(Index) = NoteDot
            .Duration(Index) = CSng(NoteValue.Substring(3))
        End With

        Return Voice

    End Function

    ''' <summary>
    ''' Same again, but also stores X, Y and the step row from Y, then draws the note through
    ''' Note_Paste. Note_Erase and the canvas form of PreNotesChange rely on this drawing.
    ''' </summary>
    Public Function Note_PreSet(ByVal Index As Integer,
                                ByVal X As Single,
                                ByVal Y As Single,
                                ByVal Voice As Short,
                                ByVal Canvas As PictureBox) _
    As Object

        Dim NoteName As String
        Dim NoteDot As Short
        Dim NoteValue As String
        Dim Position As Short = GetPosition(Y)

        'Text: Note name by standart keyboard characters.
        If User.FixLength Then
            NoteValue = GetNoteName(Index)
        Else
            NoteValue = GetNoteName(Index, Voice)
        End If
        NoteName = NoteValue.Substring(0, 1)
        'Note dot
        NoteDot = CShort(NoteValue.Substring(2, 1))
        'Note Voice ( or Level: Interval pitch)
        If Voice = 0 Then _
            Voice = CShort(NoteValue.Substring(1, 1)) - 2
        With cNote
            'Fill note properties.
            If Voice <= 0 Then
                .FixedVoice(Index) = False
            Else
                .FixedVoice(Index) = True
            End If
            .LocationX(Index) = X
            .LocationY(Index) = Y
            .NotesName(Index) = NoteName
            .Voice(Index) = Voice
            'Note Dot
            .Dot(Index) = NoteDot
            .Steps(Index) = GetSteps(Y)
            'Note duration
            .Duration(Index) = CSng(NoteValue.Substring(3))
        End With

        Note_PreSet = Voice
        ' Drawn only after all properties are written, because Note_Paste reads them back.
        Note_Paste(Index)

    End Function

    ''' <summary>
    ''' Draws one note from its stored state onto the bitmap. During a drag (mClickIndex &gt; 0),
    ''' notes in CurArea are gray; the current note uses nColorCurrent and the rest are black.
    ''' Pitched glyphs are drawn whatever Visible says, while rests and dots need Visible. Rests are
    ''' placed at RestX, which also rewrites Slide. Sub lines are drawn in every case.
    ''' </summary>
    Public Sub Note_Paste(ByVal Index As Integer)

        Dim Area As Integer
        Dim Canvas As PictureBox
        Dim NoteColor As Brush
        Dim NoteDot As Short
        Dim NoteName As String
        Dim ClipRect As Rectangle
        Dim NoteVisible As Boolean
        Dim X, Y As Single

        With cNote
            X = .LocationX(Index)
            Y = .LocationY(Index)
            NoteName = .NotesName(Index)
            NoteDot = .Dot(Index)
            Canvas = fMain.picScore
            Area = GetAreaNumber(Index)
            NoteVisible = .Visible(Index)

            ClipRect = New Rectangle(CInt(X),
                                     CInt(Y + 2), 0, 0)
            If mClickIndex > 0 And Area = CurArea Then
                NoteColor = Brushes.Gray
            ElseIf CurNoteIndex = Index Then
                NoteColor = nColorCurrent
            Else
                NoteColor = Brushes.Black
            End If
            If .PitchNumber(Index) > 0 Then
                flagGraphics.DrawString(NoteName,
                                        fNote,
                                        NoteColor,
                                        ClipRect,
                                        StringFormat)
            Else
                If NoteVisible Then Rest_PaintFlag(NoteName, RestX(Index, NoteName), Y, Canvas, NoteColor)
            End If
            If NoteDot > 0 And NoteVisible Then _
                Dot_Paint(Index, NoteDot, Canvas, NoteColor)
            SubLine(Canvas, Index)
        End With

    End Sub

#End Region

#Region " Notes moves "

    ''' <summary>
    ''' Returns the first other note in the same area whose position is P - 1, P or P + 1, where P
    ''' is this note's position, or 0 when there is none. The area and position come from the stored
    ''' location.
    ''' </summary>
    Private Function LayerIndex(ByVal Index As Integer) As Short

        Dim LocationX, LocationY As Single
        Dim Area As Integer
        Dim Bar As Integer
        Dim Position As Short

        LocationX = cNote.LocationX(Index)
        LocationY = cNote.LocationY(Index)
        Area = NotesArea(LocationX, LocationY)
        Bar = (Area - 1) \
                (Score.TimeSignature_Upper * Score.Resolution) + 1
        Position = GetPosition(LocationY)

        If Area > 0 Then
            For k As Integer = 1 To colAreaNotesIndex(Area).Count
                Dim ObjIndex As Integer =
                    colAreaNotesIndex(Area).Item(k)
                Dim ObjPosition As Short = cNote.Position(ObjIndex)
                If ObjIndex <> Index And
                    ObjPosition > Position - 2 And
                    ObjPosition < Position + 2 Then

                    Return ObjIndex
                End If
            Next
        End If

    End Function

    'Places the two notes of a layer side by side, or puts them back in the area.
    Public Sub PasteAfter(ByVal Index As Integer)

        Dim Index1, Index2, Area, SharpFlat As Integer
        Dim NoteLocationX As Single
        Dim Voice As Short
        Dim Note0 As Short
        Dim NoteLocationX1, NoteLocationX2 As Single
        Dim Dot As Short
        Dim Index3 As Integer
        Dim Index5 As Integer
        Dim Index6 As Integer
        With cNote
            ' Index2 is an overlapping note; when one exists, the pair is spread apart.
            Index2 = LayerIndex(Index)
            Area = cNote(Index)
            NoteLocationX = NotesAreaX(Area)
            Voice = .Voice(Index)

            'Set .Layer Index
            If Index2 > 0 Then
                ' The even-voice note goes left and the odd-voice note right.
                If Voice Mod 2 = 0 Then
                    Index3 = Index
                    Index5 = Index2
                Else
                    Index3 = Index2
                    Index5 = Index
                End If
                Dot = .Dot(Index3)
                SharpFlat = .LinkItem(Index3)
                Index6 = .LinkItem(Index5)
                If Index6 > 0 Then Note0 = 1
                ' Offsets start at 0 on each call. The left note gets -6 minus 8 per dot; the
                ' right note gets +3, plus 10 if it has a sharp/flat. Example: with the area X at
                ' 200, a one-dot left note and a right note with a sign land at 186 and 213.
                NoteLocationX1 -= 6
                NoteLocationX2 += 3
                NoteLocationX1 -= (Dot * 8)
                NoteLocationX2 += (Note0 * 10)
                .LocationX(Index3) = NoteLocationX + NoteLocationX1
                .LocationX(Index5) = NoteLocationX + NoteLocationX2
                'SAVE ADDS
                .Slide(Index3) = NoteLocationX1
                .Slide(Index5) = NoteLocationX2
                .Layer(Index3) = Index5
                .Layer(Index5) = Index3


                'GRAPHICS
                'Sharp or Flat place in score.
                If SharpFlat > 0 Then _
                    cSharpFlat.HalfMove(SharpFlat,
                        NoteLocationX + NoteLocationX1,
                        .LocationY(Index3),
                        fMain.picScore)
                If Index6 > 0 Then _
                    cSharpFlat.HalfMove(Index6,
                        NoteLocationX + NoteLocationX2,
                        .LocationY(Index5),
                        fMain.picScore)
                'Moving tie in score.
                If .TieIndex(Index3) > 0 Then
                    Tie.Draw_Tie(.TieIndex(Index3),
                                 Index3,
                                 Tie.NoteIndex2(.TieIndex(Index3)),
                                 fMain.picScore)
                End If
                If .TieIndexPre(Index3) > 0 Then
                    Tie.Draw_Tie(.TieIndexPre(Index3),
                                 Tie.NoteIndex1(.TieIndexPre(Index3)),
                                 Index3,
                                 fMain.picScore)
                End If
                If .TieIndex(Index5) > 0 Then
                    Tie.Draw_Tie(.TieIndex(Index5),
                                 Index5,
                                 Tie.NoteIndex2(.TieIndex(Index5)),
                                 fMain.picScore)
                End If
                If .TieIndexPre(Index5) > 0 Then
                    Tie.Draw_Tie(.TieIndexPre(Index5),
                                 Tie.NoteIndex1(.TieIndexPre(Index5)),
                                 Index5,
                                 fMain.picScore)
                End If
            ' No overlap but an old offset: both notes of the voice pair go back to the area's X
            ' with Slide and Layer cleared, and their signs and ties move with them.
            ElseIf .Slide(Index) <> 0 Then
                'Check a note out of the area and with .Layer(Index) = 0.
                For k As Integer = 1 To colAreaNotesIndex(Area).Count
                    Dim Index4 As Integer = _
                        colAreaNotesIndex(Area).Item(k)
                    ' V + (V Mod 2) * 2 - 1 is the pair partner: 1 gives 2, 2 gives 1, 3 gives 4
                    ' and 4 gives 3.
                    If .Voice(Index4) = Voice +
                       (Voice Mod 2) * 2 - 1 Then

                        Index1 = Index4
                        Exit For
                    End If
                Next
                If Voice Mod 2 = 0 Then
                    Index5 = Index
                    Index6 = Index1
                Else
                    Index5 = Index1
                    Index6 = Index
                End If
                If Index5 > 0 Then
                    .LocationX(Index5) = NoteLocationX
                    .Slide(Index5) = 0
                    .Layer(Index5) = 0
                    SharpFlat = .LinkItem(Index5)
                    If SharpFlat > 0 Then
                        cSharpFlat.HalfMove(SharpFlat,
                            NoteLocationX,
                            .LocationY(Index5),
                            fMain.picScore)
                    End If
                    'GRAPHICS
                    'Moving tie in score.
                    If .TieIndex(Index5) > 0 Then
                        Tie.Draw_Tie(.TieIndex(Index5),
                                     Index5,
                                     Tie.NoteIndex2(.TieIndex(Index5)),
                                     fMain.picScore)
                    End If
                    If .TieIndexPre(Index5) > 0 Then
                        Tie.Draw_Tie(.TieIndexPre(Index5),
                                     Tie.NoteIndex1(.TieIndexPre(Index5)),
                                     Index5,
                                     fMain.picScore)
                    End If
                End If
                If Index6 > 0 Then
                    .LocationX(Index6) = NoteLocationX
                    .Slide(Index6) = 0
                    .Layer(Index6) = 0
                    SharpFlat = .LinkItem(Index6)
                    If SharpFlat > 0 Then
                        cSharpFlat.HalfMove(SharpFlat,
                            NoteLocationX,
                           .LocationY(Index6),
                            fMain.picScore)
                    End If
                    'GRAPHICS
                    'Moving tie in score.
                    If .TieIndex(Index6) > 0 Then
                        Tie.Draw_Tie(.TieIndex(Index6),
                                     Index6,
                                     Tie.NoteIndex2(.TieIndex(Index6)),
                                     fMain.picScore)
                    End If
                    If .TieIndexPre(Index6) > 0 Then
                        Tie.Draw_Tie(.TieIndexPre(Index6),
                                     Tie.NoteIndex1(.TieIndexPre(Index6)),
                                     Index6,
                                     fMain.picScore)
                    End If
                End If
            End If
        End With

    End Sub

    'Updates the previous note of the same voice in the bar.
    Public Sub PreNotesChange(ByVal Index As Integer,
                              ByVal Voice As Short)

        Dim Index1, Area, Pos1, Position As Integer
        Dim CreateIndex As Integer
        Dim Bar As Integer
        Dim LocationX As Single
        Dim Note1, Note2 As String
        Dim AreaSub As Short
        Dim Parent As PictureBox

        'Find pre note.
        Area = cNote(Index)
        Bar = cNote.Bar(Index)
        Position = ((Area - 1) _
                   Mod (Score.TimeSignature_Upper * Score.Resolution)) + 1
        ' Nothing happens in the bar's first area. Otherwise areas are scanned backwards from Area
        ' - 1 down to area 1, and the first note of Voice in the first area that has one is taken.
        ' It is used only if it lies in the same bar.
        If Position > 1 Then
            For i As Integer = Area - 1 To 1 Step -1
                For k As Integer = 1 To colAreaNotesIndex(i).Count
                    Dim ObjIndex As Integer = colAreaNotesIndex(i).Item(k)
                    If cNote.Voice(ObjIndex) = Voice Then
                        Index1 = ObjIndex
                        Exit For
                    End If
                Next
                If Index1 > 0 Then
                    'Index to pre note.
                    Exit For
                End If
            Next
            If Index1 > 0 Then
                If cNote.Bar(Index1) = cNote.Bar(Index) Then CreateIndex = Index1
            End If
            'Change note
            If CreateIndex > 0 Then
                With cNote
                    If Not .Locked(CreateIndex) Then
                        'Voice pre note.
                        If .Voice(CreateIndex) > 0 Then
                            AreaSub = .Voice(CreateIndex)
                        Else
                            AreaSub = 0
                        End If
                        Pos1 = ((cNote(CreateIndex) - 1) Mod
                                 (Score.TimeSignature_Upper * Score.Resolution)) + 1
                        Parent = fMain.picScore
                        ' For a removed note, the previous note is rebuilt in the given Voice.
                        ' Otherwise it is rebuilt in its own pinned voice, or with 0 so that
                        ' GetNoteName works the voice out.
                        If Not .Enabled(Index) Then
                            LocationX = .LocationX(CreateIndex)
                            ' A previous rest is placed by RestX for its glyph and, if hidden,
                            ' handed to RestToRest.
                            If .PitchNumber(CreateIndex) = 0 Then
                                Note1 = GetNoteName(CreateIndex, .Voice(CreateIndex)).Substring(0, 1)
                                LocationX = Note.RestX(CreateIndex, Note1)
                                If Not .Visible(CreateIndex) Then
                                    RestToRest(CreateIndex)
                                End If
                            End If
                            ' With User.FixLength off, rebuilding measures the previous note's
                            ' duration up to the next note of its voice. This is how an insert
                            ' shortens that note and a delete lengthens it.
                            Note_PreSet(CreateIndex, Voice, LocationX)
                        Else
                            LocationX = .LocationX(CreateIndex)
                            If .PitchNumber(CreateIndex) = 0 Then
                                Note2 = GetNoteName(CreateIndex, .Voice(CreateIndex)).Substring(0, 1)

                                LocationX = Note.RestX(CreateIndex, Note2)
                                If Not .Visible(CreateIndex) Then
                                    RestToRest(CreateIndex)
                                End If
                            End If
                            Note_PreSet(CreateIndex, AreaSub, LocationX)
                        End If
                        ' The rebuilt note is then laid out against any overlapping note.
                        PasteAfter(CreateIndex)
                    End If
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same search as the overload above, but the previous note is always rebuilt in its own pinned
    ''' voice, or 0. Its bar is redrawn with Area_ReDraw first, and the five-argument Note_PreSet
    ''' then paints the note.
    ''' </summary>
    Public Sub PreNotesChange(ByVal Index As Integer,
                              ByVal Voice As Short,
                              ByVal Canvas As PictureBox)

        Dim Index1, Area, Pos1, Position As Integer
        Dim CreateIndex As Integer
        Dim Bar As Integer
        Dim LocationX, LocationY As Single
        Dim Note1, Note2 As String
        Dim AreaSub As Short
        Dim Voice1B As String
        Dim Note2B1 As Short

        'Find pre note.
        Area = cNote(Index)
        Bar = cNote.Bar(Index)
        Position = ((Area - 1) _
                   Mod (Score.TimeSignature_Upper * Score.Resolution)) + 1
        If Position > 1 Then
            For i As Integer = Area - 1 To 1 Step -1
                For k As Integer = 1 To colAreaNotesIndex(i).Count
                    Dim ObjIndex As Integer = colAreaNotesIndex(i).Item(k)
                    If cNote.Voice(ObjIndex) = Voice Then
                        Index1 = ObjIndex
                        Exit For
                    End If
                Next
                If Index1 > 0 Then
                    'Index to pre note.
                    Exit For
                End If
            Next
            If Index1 > 0 Then
                If cNote.Bar(Index1) = cNote.Bar(Index) Then CreateIndex = Index1
            End If
            'Change note
            If CreateIndex > 0 Then
                With cNote
                    If Not .Locked(CreateIndex) Then
                        'Voice pre note.
                        If .Voice(CreateIndex) > 0 Then
                            AreaSub = .Voice(CreateIndex)
                        Else
                            AreaSub = 0
                        End If
                        Pos1 = ((cNote(CreateIndex) - 1) Mod
                                 (Score.TimeSignature_Upper * Score.Resolution)) + 1
                        Voice1B = GetNoteName(CreateIndex, AreaSub)
                        Note2B1 = CShort(Voice1B.Substring(2, 1))

                        If Not .Enabled(Index) Then
                            LocationX = .LocationX(CreateIndex)
                            If .PitchNumber(CreateIndex) = 0 Then
                                Note1 = GetNoteName(CreateIndex, .Voice(CreateIndex)).Substring(0, 1)
                                LocationX = Note.RestX(CreateIndex, Note1)
                                If Not .Visible(CreateIndex) Then
                                    RestToRest(CreateIndex)
                                End If
                            End If
                            LocationY = .LocationY(CreateIndex)
                            ' The unqualified call resolves to this class's single-area
                            ' Area_ReDraw, which redraws the whole bar before the note is painted
                            ' over it.
                            Area_ReDraw(cNote(CreateIndex))
                            Note_PreSet(CreateIndex, LocationX, LocationY, AreaSub, Canvas)
                        Else
                            LocationX = .LocationX(CreateIndex)
                            If .PitchNumber(CreateIndex) = 0 Then
                                Note2 = GetNoteName(CreateIndex, .Voice(CreateIndex)).Substring(0, 1)

                                LocationX = Note.RestX(CreateIndex, Note2)
                                If Not .Visible(CreateIndex) Then
                                    RestToRest(CreateIndex)
                                End If
                            End If

                            LocationY = .LocationY(CreateIndex)
                            Area_ReDraw(cNote(CreateIndex))
                            Note_PreSet(CreateIndex, LocationX, LocationY, AreaSub, Canvas)
                        End If
                        PasteAfter(CreateIndex)
                    End If
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resolves a note's pitch against sharps/flats earlier in its bar, scanning from the note's
    ''' own area backwards until GetBar changes. A visible note of another voice at the same
    ''' position with a sign makes HalfInterval run with that sign's name and the pitch difference.
    ''' A note of the same voice hands its pitch and sign to this note. Either way LinkOther records
    ''' the sign and the scan stops; with no hit, LinkOther is cleared and 0 returned.
    ''' </summary>
    Private Function HalfCheck(ByVal Index As Integer,
                               ByVal Canvas As PictureBox) _
        As Integer

        Dim HalfIndex As Integer 'Sharp or Flat item.

        With cNote
            Dim Area1, Area2 As Integer
            Dim Bar1, Bar2 As Integer
            Dim Voice1 As Short
            Dim Position1 As Short
            Dim Pitch As Short

            Area1 = cNote(Index)
            Area2 = Area1
            Bar1 = .Bar(Index)
            Bar2 = Bar1
            Voice1 = .Voice(Index)
            Position1 = .Position(Index)
            ' GetBar(0) is 0, so in the first bar the walk ends after area 1.
            While Bar2 = Bar1

                For k As Integer = 1 To colAreaNotesIndex(Area2).Count
                    Dim Index1 As Integer = colAreaNotesIndex(Area2).Item(k)
                    If .Voice(Index1) <> Voice1 Then
                        If .Visible(Index1) And
                           .Voice(Index1) <> Voice1 And
                           .Position(Index1) = Position1 And
                           .LinkItem(Index1) > 0 Then

                            'Check another SharpFlat item.
                            Pitch = .PitchNumber(Index1) -
                                    .PitchNumber(Index)
                            Dim SharpFlat As SharpFlat =
                                DirectCast(colSharpFlat.Item(.LinkItem(Index1)),
                                           SharpFlat)
                            HalfIndex =
                                cSharpFlat.HalfInterval(SharpFlat.Name,
                                                        Index,
                                                        Pitch)
                            .LinkOther(Index) = .LinkItem(Index1)
                            Exit While
                        End If
                    Else
                        If .Visible(Index1) And
                           .Position(Index1) = Position1 And
                           .LinkItem(Index1) > 0 Then
                            .PitchNumber(Index) = .PitchNumber(Index1)
                            .LinkOther(Index) = .LinkItem(Index1)
                            HalfIndex = .LinkItem(Index1)
                            Exit While
                        End If
                    End If
                Next
                ' Moves to the next earlier area; crossing into the previous bar ends the loop.
                Area2 -= 1
                Bar2 = GetBar(Area2)
            End While
            If HalfIndex = 0 Then .LinkOther(Index) = 0
        End With

        Return HalfIndex

    End Function

    ''' <summary>
    ''' Reworks the sign of a positive-voice note when any sharps/flats exist. If the note's own
    ''' sign sits at a different position, it is disabled, and the next note in the bar linked to it
    ''' falls back to an earlier same-position sign or to its plain pitch. If the sign still
    ''' matches, it is shown again, the pitch is set from it and the function ends. Otherwise the
    ''' bar is searched backwards for same-position signs.
    ''' </summary>
    Private Function HalfCheck(ByVal Index As Integer) _
    As Integer

        Dim HalfIndex As Integer 'Sharp or Flat item.
        Dim HalfIndex2, HalfIndex3, HalfIndex4 As Integer

        Dim Area As Integer = _
            GetAreaNumber(Index)
        Dim Bar As Integer = GetBar(Area)
        Dim Bar2 As Integer
        Dim AreaIndex As Short
        Dim k, Index2, Count As Integer
        Dim Pitch As Short
        Dim SharpFlat As SharpFlat

        With cNote
            If colSharpFlat.Count > 0 And .Voice(Index) > 0 Then
                If .LinkItem(Index) > 0 Then
                    SharpFlat = CType(colSharpFlat.Item(.LinkItem(Index)), SharpFlat)
                    If SharpFlat.Position <> .Position(Index) Then
                        cSharpFlat.HalfDisable(SharpFlat.Index)
                        'Previous sharp or flat at the same position
                        AreaIndex = Area - 1
                        ' Searches earlier in the bar for the first note at the sign's old
                        ' position that still has its own sign.
                        Bar2 = GetBar(AreaIndex)
                        If AreaIndex > 0 Then
                            While Bar2 = Bar
                                Count = colAreaNotesIndex(AreaIndex).Count
                                For k = 1 To Count
                                    Index2 = colAreaNotesIndex(AreaIndex).Item(k)
                                    With cNote
                                        If .Position(Index2) = SharpFlat.Position And
                                           .LinkItem(Index2) > 0 Then

                                            HalfIndex2 = Index2
                                            GoTo Exit_Sub
                                        End If
                                    End With
                                Next
                                AreaIndex -= 1
                                If AreaIndex = 0 Then GoTo Exit_Sub
                                Bar2 = GetBar(AreaIndex)
                            End While
                        End If
' Then goes forward through the rest of the bar; only the first note linked to the disabled sign
' is updated.
Exit_Sub:
                        'Next notes linked to this sharp or flat
                        HalfIndex4 = 0
                        AreaIndex = Area + 1
                        Bar2 = GetBar(AreaIndex)
                        While Bar = Bar2
                            Count = colAreaNotesIndex(AreaIndex).Count
                            For k = 1 To Count
                                Index2 = colAreaNotesIndex(AreaIndex).Item(k)
                                With cNote
                                    If .LinkOther(Index2) = SharpFlat.Index And
                                       SharpFlat.Enabled Then

                                        If HalfIndex2 > 0 Then
                                            .PitchNumber(Index2) = .PitchNumber(HalfIndex2)
                                            .LinkOther(Index2) = .LinkItem(HalfIndex2)
                                        Else
                                            .PitchNumber(Index2) = GetPitchNumber(.Position(Index2), False, cNote(Index2))
                                        End If
                                        GoTo Exit_Sub1
                                    End If
                                End With
                            Next
                            AreaIndex += 1
                            Bar2 = GetBar(AreaIndex)
                        End While
Exit_Sub1:
                    Else
                        If Not SharpFlat.Visible Then cSharpFlat.HalfVisible(SharpFlat.Index, True)
                        ' The note keeps its own sign, so its pitch is its position's pitch shifted
                        ' by that sign.
                        .PitchNumber(Index) = GetPitchNumber(.Position(Index), False, Area) + SharpFlat.UpDown
                        GoTo Exit_Function
                    End If
                End If
                'Sharp or flat of an earlier note at the same position
                HalfIndex4 = 0
                ' Every matching note in an area is checked, so the last same-voice and last
                ' other-voice matches in the list win. The walk stops at the first area with any
                ' match, starting with the note's own area.
                HalfIndex2 = 0
                HalfIndex3 = 0
                AreaIndex = Area
                Bar2 = GetBar(AreaIndex)
                If AreaIndex > 0 Then
                    While Bar2 = Bar
                        Count = colAreaNotesIndex(AreaIndex).Count
                        For k = 1 To Count
                            Index2 = colAreaNotesIndex(AreaIndex).Item(k)
                            With cNote
                                If .Position(Index2) = .Position(Index) And
                                   .LinkItem(Index2) > 0 And
                                   Index2 <> Index Then

                                    If .Voice(Index2) = .Voice(Index) Then
                                        HalfIndex3 = Index2
                                    Else
                                        HalfIndex2 = Index2
                                    End If
                                End If
                            End With
                        Next
                        If HalfIndex3 > 0 Or HalfIndex2 > 0 Then Exit While
                        AreaIndex -= 1
                        If AreaIndex = 0 Then Exit While
                        Bar2 = GetBar(AreaIndex)
                    End While
                End If
                If HalfIndex2 > 0 Or HalfIndex3 > 0 Then
                    ' A same-voice sign takes priority; adding the difference makes this note's
                    ' pitch equal to that note's.
                    If HalfIndex3 > 0 Then
                        Pitch = CShort(.PitchNumber(HalfIndex3) -
                                       .PitchNumber(Index))
                        SharpFlat =
                            DirectCast(colSharpFlat.Item(cNote.LinkItem(HalfIndex3)),
                            SharpFlat)
                        .PitchNumber(Index) += Pitch
                        .LinkOther(Index) = SharpFlat.Index
                    Else
                        Pitch = CShort(.PitchNumber(HalfIndex2) -
                                                    .PitchNumber(Index))
                        ' Another voice's sign matters only when the pitches differ; HalfIndex
                        ' then returns this note's own index.
                        If Pitch <> 0 Then
                            SharpFlat =
                                DirectCast(colSharpFlat.Item(cNote.LinkItem(HalfIndex2)),
                                SharpFlat)
                            cSharpFlat.HalfInterval(SharpFlat.Name, Index, Pitch)
                            HalfIndex = Index
                            .LinkOther(Index) = SharpFlat.Index
                        End If
                    End If
                Else
                    .LinkOther(Index) = 0
                End If
            End If
        End With
Exit_Function:

        HalfCheck = HalfIndex

    End Function

    ''' <summary>
    ''' Draws Quantity dots to the right of a note. The first dot sits at X + 9 and is raised 3
    ''' pixels when the position is odd. The step grows by 4 per dot, so dots land at +9, +13 and
    ''' +21.
    ''' </summary>
    Public Sub Dot_Paint(ByVal Index As Integer,
                         ByVal Quantity As Short,
                         ByVal Canvas As PictureBox,
                         ByVal Color As Brush)

        Dim Count As Integer
        Dim X1, Y1 As Single
        Dim ClipRect As Rectangle

        'GRAPHICS-FLAG
        X1 = cNote.LocationX(Index) + 9
        Y1 = cNote.LocationY(Index)
        Y1 -= 3 * (cNote.Position(Index) Mod 2)
        For Count = 1 To Quantity
            'GRAPHICS-FLAG
            X1 += (4 * (Count - 1))
            ClipRect = New Rectangle(CInt(X1),
                                     CInt(Y1 + 2), 0, 0)

            flagGraphics.DrawString(".", fNote, Brushes.Black, ClipRect, StringFormat)
        Next

    End Sub
#End Region

    'Paint a Tie (arc music symbol) and/or Slur.
    Public Sub Tie_Paint(ByVal Index1 As Integer,
                         ByVal Index2 As Integer,
                         ByVal Canvas As PictureBox)

        Dim HeightArc, WidthArc As Single
        Dim Pen As Pen
        Dim Voice, AreaEnd As Short
        Dim NoteLocationX As Single = _
            cNote.LocationX(Index1)
        Dim NoteY As Single = _
            cNote.LocationY(Index1)
        Dim NoteEndLocationX, NoteEndLocationY As Single
        Dim ArcX, ArcY As Single

        NoteEndLocationX = cNote.LocationX(Index2)
        NoteEndLocationY = cNote.LocationY(Index2)
        'Tie symbol
        Pen = New Pen(Color.Black, 1)
        'Arc direction (+1 or -1)
        Voice = cNote.Voice(Index1)
        ' Odd voices give +1 and even voices -1, which flips the sign of both arc angles and bends
        ' the arc the other way.
        AreaEnd = (Voice Mod 2) * 2 - 1
        HeightArc = 30
        WidthArc = NoteEndLocationX - NoteLocationX
        'Arc angle varies with the arc's width.
        Dim AreaPaint1 As Single = 1000 / WidthArc
        ' The start angle is 1000 / width degrees and the sweep is 180 minus twice that. A width
        ' of 100 gives 10 and 160; a width of 50 gives 20 and 140.
        ArcX = NoteLocationX
        ArcY = NoteY - HeightArc / 2

        ' On the same row, one arc joins the first note to the second.
        If cNote.Steps(Index1) = cNote.Steps(Index2) Then
            flagGraphics.DrawArc(Pen, ArcX,
                           ArcY, WidthArc,
                           HeightArc, (AreaPaint1 * AreaEnd),
                           ((180 - (AreaPaint1 * 2)) * AreaEnd))
        Else
            ' Across rows, the first arc runs past the row end (StepWidth + 20) by three quarters
            ' of a note width. The strip to its right is then cleared in white, and a second arc
            ' ends at the end note on the next row.
            WidthArc = StepWidth + 20 - NoteLocationX + NoteWidth * 3 / 4
            AreaPaint1 = 1000 / WidthArc
            flagGraphics.DrawArc(Pen, ArcX,
                       ArcY, WidthArc,
                       HeightArc, (AreaPaint1 * AreaEnd),
                       ((180 - (AreaPaint1 * 2)) * AreaEnd))
            Dim ArrayStep As Single
            Dim EndArea As Short
            Dim ArrayStep2 As Single
            Dim ArrayStep3 As Single

            Dim clipRect As New Rectangle(
                CInt(StepWidth + 20 + 1),
                CInt(NoteY - HeightArc),
                CInt(Canvas.Width - (StepWidth + 20)),
                CInt(HeightArc * 2))
            flagGraphics.FillRectangle(Brushes.White, clipRect)

            ' The second arc's width is measured from the area before the end note's area.
            EndArea = NotesArea(NoteEndLocationX, NoteEndLocationY)
            Dim LocationX As Single = NotesAreaX(EndArea - 1)
            WidthArc = StepWidth + 20 - LocationX + NoteWidth * 3 / 4
            AreaPaint1 = 1000 / WidthArc

            ArrayStep = WidthArc / 2
            ArrayStep2 = ArrayStep - _
                NoteWidth * 3 / 4
            ' The sweep of the closing arc is Acos of (half width - 3/4 note width) / half width,
            ' in degrees, minus 40.
            ArrayStep3 = _
                Math.Acos(ArrayStep2 / ArrayStep) * (180 / Math.PI) - 40

            ArcX = NoteEndLocationX - WidthArc
            ArcY = NoteEndLocationY - HeightArc / 2

            flagGraphics.DrawArc(Pen, ArcX,
                       ArcY, WidthArc,
                       HeightArc, (AreaPaint1 * AreaEnd),
                       (ArrayStep3 * AreaEnd))
        End If
        Pen.Dispose()

        Canvas.BackgroundImage = flagScore
        Canvas.Invalidate()

    End Sub

#Region " Notes/Rest Steps function "

    ''' <summary>
    ''' Duration of the note in Area for Voice. It is the gap to the next area in the same bar
    ''' holding a note of that voice, or else the rest of the bar. Example: 3/4 time with Resolution
    ''' 2 gives 6 areas of 0.125. From area 3, a next note in area 5 gives 0.25, and no next note
    ''' gives 0.75 - 0.25 = 0.5.
    ''' </summary>
    Private Function GetDuration(ByVal Area As Integer,
                                 ByVal Voice As Short) As Single

        Dim AreaBase As Short
        Dim Position1, CurrentBar, Index As Short
        Dim UnityTimeBar, SubDuration As Single
        Dim NextArea As Integer

        ' Number of areas per bar, the unit for the area position and the per-area duration below.
        AreaBase = CShort(Score.TimeSignature_Upper *
                          Score.Resolution)
        'UnityTimeBar: Duration of a whole bar.
        UnityTimeBar = Score.TimeSignature_Upper * (1 / Score.TimeSignature_Lower)
        'SubDuration: Duration of one area.
        SubDuration = CSng(UnityTimeBar / AreaBase)
        'Position1: Position of the area in the bar.
        Position1 = CShort((Area - 1) Mod AreaBase + 1)
        CurrentBar = GetBar(Area)
        NextArea = Area + 1

        'Look Note
        Do While NextArea <= Score.AreaCount
            ' The scan stops at the end of the bar or at Score.AreaCount.
            If GetBar(NextArea) > CurrentBar Then
                Exit Do
            End If
            For k As Integer = 1 To colAreaNotesIndex(NextArea).Count
                Dim Index1 As Integer =
                    colAreaNotesIndex(NextArea).Item(k)
                If cNote.Bar(Index1) = CurrentBar And
                   cNote.Voice(Index1) = Voice Then

                    Index = NextArea
                    Exit Do
                End If
            Next
            NextArea += 1
        Loop

        If Index > 0 Then
            GetDuration = (Index - Area) * SubDuration
        Else
            ' The remainder of the bar, rounded to four decimals: CInt of the value times 10000,
            ' divided by 10000.
            GetDuration = CInt((UnityTimeBar - (SubDuration * (Position1 - 1))) * 10000) / 10000
        End If

    End Function

    ''' <summary>
    ''' Dot count for a duration: 1.5, 0.75, 0.375 and 0.1875 give 1. The same values plus a sixth
    ''' (1.75, 0.875, 0.4375, 0.21875) give 2, and anything else gives 0. A 0.75 in 3/4 time gives
    ''' 0, matching the whole-bar "i" rest.
    ''' </summary>
    Private Function GetDot(ByVal Duration As Single,
                            ByVal IsRest As Boolean) _
        As Short

        Dim DurationHalf As Single
        Dim Index2 As Integer

        DurationHalf = 3
        For Index2 = 1 To 4
            DurationHalf /= 2
            If Duration = DurationHalf Then
                If Duration = 0.75! And
                    Score.TimeSignature_Lower = 4 And
                    Score.TimeSignature_Upper = 3 Then
                    Return 0
                Else
                    Return 1
                End If
            ElseIf Duration = DurationHalf + (DurationHalf / 6) Then
                Return 2
            End If
        Next

        Return 0

    End Function

    ''' <summary>
    ''' Glyph for a rest or note duration. Cases are tried in order, so a boundary value goes to the
    ''' longer glyph: 0.5 gives "u" or "h", and 0.25 gives "Y" or "q". Notes from 0.03125 up to just
    ''' below 0.0625 get "r", and anything shorter gets an empty name.
    ''' </summary>
    Public Function NoteName(ByVal Duration As Single,
                             ByVal IsRest As Boolean) As String

        If IsRest Then
            Select Case Duration
                Case Is >= 1
                    Return "i"
                Case 0.5 To 1
                    If Duration = 0.75! And
                        Score.TimeSignature_Lower = 4 And
                        Score.TimeSignature_Upper = 3 Then
                        Return "i"
                    Else
                        Return "u"
                    End If
                Case 0.25 To 0.5
                    Return "Y"
                Case 0.125 To 0.25
                    Return "U"
                Case 0.0625 To 0.125
                    Return "I"
                Case 0.03125 To 0.0625
                    Return "P"
                Case Else
                    Return ""
            End Select
        Else
            Select Case Duration
                Case Is >= 1
                    Return "w"
                Case 0.5 To 1
                    Return "h"
                Case 0.25 To 0.5
                    Return "q"
                Case 0.125 To 0.25
                    Return "e"
                Case 0.0625 To 0.125
                    Return "x"
                Case 0.03125 To 0.0625
                    Return "r"
                Case Else
                    Return ""
            End Select
        End If

    End Function

#End Region

#Region " Create REST "

    ''' <summary>
    ''' Creates a rest for Voice in Area, or returns 0 when the area already has that voice. A
    ''' Duration of 0 means up to the next note of the voice or the end of the bar. The rest is
    ''' registered through Load and given its area, bar, duration, dots and position. RestX and
    ''' NotesAreaY place it and the edit flag is set, but it is not drawn here.
    ''' </summary>
    Public Function RestNew(ByVal Area As Integer,
                            ByVal Voice As Short,
                            ByVal Duration As Single) As Integer

        'RETURN: Create Index
        If CurrentArea(Area, Voice) Then Return 0

        Dim Index As Integer
        Dim NoteName As String
        'REST DEFAULT
        Dim NoteDot As Short

        If Duration = 0 Then Duration = GetDuration(Area, Voice)
        NoteName = Me.NoteName(Duration, True)

        'Set New Note Properties.
        Index = Load(NoteName, Area)
        ' NoteDot here is only the +2 position offset for the "i" rest; the stored dot count comes
        ' from GetDot.
        If NoteName = "i" Then NoteDot = 2
        With cNote
            .NotesName(Index) = NoteName
            .Position(Index) = RestPosition(Voice) + NoteDot
            'Area Position
            cNote(Index) = Area
            'REST DURATION
            .Duration(Index) = CSng(Duration)
            'REST VOICE
            .Voice(Index) = Voice
            'REST BAR
            .Bar(Index) = GetBar(Area)
            'REST DOT
            .Dot(Index) = GetDot(Duration, True)
            'REST PAINT POSITION
            .LocationX(Index) = RestX(Index, NoteName)
            .LocationY(Index) =
                NotesAreaY(Area, RestPosition(Voice) + NoteDot)
            'REST STEP
            .Steps(Index) = GetSteps(.LocationY(Index))

            SetEdit(True)

        End With

        Return Index

    End Function

    ''' <summary>
    ''' X for a rest in its area; the offset is also saved in Slide. An "i" rest is centred in its
    ''' bar: with bar lines at 100 and 300 and the area at 140, Adds = 100 - 40 = 60 and the result
    ''' is 200. A "u" rest is centred between its area and the area (TimeSignature_Lower *
    ''' Resolution) \ 2 - 1 further on, as given by NotesPositionXA; with 4 and 2 that is 3 areas
    ''' on. Other rests sit on the area's X.
    ''' </summary>
    Public Function RestX(ByVal Index As Integer,
                          ByVal RestName As String) _
        As Single

        'NoteBar
        Dim Bar1 As Integer
        Dim Area1 As Integer
        Dim LocationX As Single

        Dim Anchor1X As Single
        Dim Anchor2X As Single
        Dim Adds As Single
        With cNote
            Bar1 = .Bar(Index)
            Area1 = cNote(Index)
            LocationX = NotesAreaX(Area1)
            'Anchor points
            Adds = .Slide(Index)

            Select Case RestName
                Case "i"
                    'Setting Anchors
                    Anchor1X = ArrayVirticalLine(Bar1 - 1, 1)
                    Anchor2X = ArrayVirticalLine(Bar1, 1)
                    If Bar1 = 1 Then
                        Anchor1X = 50 + (7 * Math.Abs(Score.Tonality(0))) + 20
                    ElseIf Anchor1X > Anchor2X Then
                        Anchor1X = 50 + (7 * Math.Abs(Score.Tonality(0)))
                    End If
                    Adds = (Anchor2X - Anchor1X) / 2 -
                        (LocationX - Anchor1X)
                    .Slide(Index) = Adds
                    Return LocationX + Adds
                Case "u"
                    Anchor1X = NotesPositionXA(Area1)
                    Anchor2X =
                         NotesPositionXA(Area1 +
                         (Score.TimeSignature_Lower * Score.Resolution) \ 2 -
                         1)
                    Adds = (Anchor2X - Anchor1X) / 2
                    .Slide(Index) = Adds
                    Return LocationX + Adds
                Case Else
                    .Slide(Index) = 0
                    Return LocationX
            End Select
        End With

    End Function

    'Change of voice of other and same area rest
    Public Function RestToRest(ByVal Index As Integer) As Integer

        With cNote
            ' A pitched note returns 0 with nothing changed.
            If .PitchNumber(Index) > 0 Then Exit Function
            Dim Area As Integer = cNote(Index)
            Dim IndexOut As Integer
            Dim Index1 As Integer
            Dim Index2 As Integer
            Dim Duration As Single
            Dim RestName As String
            Dim Dot As Short

            ' The merge branch below gives the original, its partner and the merged rest all
            ' LinkValue = the original index. This branch splits such a group: unlocked members
            ' are unlinked, hidden ones are shown again, and the visible one, the merged rest, is
            ' deleted. The original index is returned.
            If .LinkValue(Index) > 0 Then
                'LinkValue: Index of the linked rest.
                Index1 = .LinkValue(Index)
                For k As Integer = 1 To colAreaNotesIndex(Area).Count
                    Index2 = colAreaNotesIndex(Area).Item(k)
                    If .LinkValue(Index2) = Index1 And
                       Not .Locked(Index2) Then

                        If Not .Visible(Index2) Then
                            .Visible(Index2) = True
                            .LinkValue(Index2) = 0
                        ElseIf .Visible(Index2) Then
                            .LinkValue(Index2) = 0
                            IndexOut = Index2
                        End If
                    End If
                Next
                'Erase rest.
                If IndexOut > 0 Then Delete(IndexOut, fMain.picScore)
                Return Index1
            Else
                ' Merge path. The partner voice's rest in the area must be an unlocked rest of the
                ' same duration; otherwise 0 is returned and nothing changes.
                Dim Voice As Short = .Voice(Index)
                Duration = .Duration(Index)
                RestName = .NotesName(Index)
                If RestName = "i" Then Dot = 2
                'Search the other voice's rest in the area;
                'if there is none, another one is created.
                For k2 As Integer = 1 To colAreaNotesIndex(Area).Count
                    Dim Index3 As Integer = _
                                colAreaNotesIndex(Area).Item(k2)
                    If .Voice(Index3) =
                        (Voice + (Voice Mod 2) * 2 - 1) And
                        .NoteIndex(Index3) <> Index Then

                        If (.PitchNumber(Index3) > 0) Or
                           .Duration(Index3) <> Duration Or
                           .Locked(Index3) Then

                            Return 0
                        Else
                            IndexOut = Index3
                            Exit For
                        End If
                    End If
                Next
                ' The merged rest gets voice 0 and sits at RestPosition(Voice + 4), plus 2 for
                ' "i". Entries 5 and 6 hold the same value, as do 7 and 8, so either voice of a
                ' pair lands in the same place.
                Dim Index5 As String = Load(RestName, Area)
                .Steps(Index5) = .Steps(Index)
                .Position(Index5) = _
                    RestPosition(Voice + 4) + Dot
                cNote(Index5) = Area
                .Duration(Index5) = Duration
                .Voice(Index5) = 0
                .Bar(Index5) = .Bar(Index)
                .Dot(Index5) = .Dot(Index)
                .LinkValue(Index5) = CShort(Index)
                .LocationX(Index5) = RestX(Index5, RestName)
                .LocationY(Index5) =
                    NotesAreaY(Area, RestPosition(Voice + 4) + Dot)

                ' An existing partner is linked and hidden. Otherwise a hidden partner rest is
                ' created, and the previous note of its voice is refitted because the new rest now
                ' ends it.
                If IndexOut > 0 Then
                    .LinkValue(IndexOut) = CShort(Index)
                    .Visible(IndexOut) = False
                Else
                    Dim Index4 As Integer =
                        Load(RestName, Area)
                    .Voice(Index4) = CShort(Voice + (Voice Mod 2) * 2 - 1)
                    .Steps(Index4) = .Steps(Index)
                    cNote(Index4) = Area
                    .Bar(Index4) = .Bar(Index)
                    .LocationX(Index4) = RestX(Index4, RestName)
                    .LocationY(Index4) =
                        NotesAreaY(Area, RestPosition(.Voice(Index4)))
                    .Position(Index4) = RestPosition(.Voice(Index4))
                    .Duration(Index4) = Duration
                    .Dot(Index4) = .Dot(Index)
                    .LinkValue(Index4) = CShort(Index)
                    .Visible(Index4) = False

                    'Check PreNote
                    PreNotesChange(Index4, .Voice(Index4))
                End If

                ' The original links to itself and is hidden, so only the merged rest shows.
                .LinkValue(Index) = CShort(Index)
                .Visible(Index) = False

                fMain.Area_ReDraw(Area)

                'Set modify flag.
                SetEdit(True)

                ' Returns the merged rest's index.
                Return CInt(Index5)
            End If
        End With

    End Function

    ''' <summary>
    ''' Turns a pitched note into a rest with the same duration, voice, bar and row, then deletes
    ''' the note. For a rest it calls RestToRest to merge or split it. Locked notes, voices below 1
    ''' and one fixed Application.ProductName leave everything unchanged. A positive resulting index
    ''' becomes the current note.
    ''' </summary>
    Public Sub ChangeToRest(ByVal Index As Integer)

        With cNote
            If .Locked(Index) Or .Voice(Index) < 1 Or
               Application.ProductName = "Desk Top Harmony 2" Then
                'RETURN: Nothing
                Exit Sub
            End If
            Dim Duration As Single
            Dim Index2 As Integer
            Dim Area As Integer
            Dim CurNoteName As String
            Dim Voice As Short
            Dim Dot As Short

            If .PitchNumber(Index) > 0 Then
                Duration = .Duration(Index)
                CurNoteName = NoteName(Duration, True)
                Area = cNote(Index)
                Voice = .Voice(Index)
                If CurNoteName = "i" Then Dot = 2
                'Create rest.
                Index2 = Load(CurNoteName, Area)
                .Steps(Index2) = .Steps(Index)
                .Position(Index2) = _
                    RestPosition(Voice) + Dot
                cNote(Index2) = Area
                .Duration(Index2) = Duration
                .Voice(Index2) = Voice
                .Bar(Index2) = .Bar(Index)
                .Dot(Index2) = GetDot(Duration, True)
                .LocationX(Index2) = RestX(Index2, CurNoteName)
                .LocationY(Index2) =
                    NotesAreaY(Area, RestPosition(Voice) + Dot)
                ' Delete moves the highlight down from the old index; the SetCurrentNote below
                ' then puts it on the new rest.
                Delete(Index, fMain.picScore)
            Else
                'Search other equal rest. Return a gap index.
                Index2 = RestToRest(Index)
            End If

            If Index2 > 0 Then SetCurrentNote(Index2)
            SetEdit(True)
            fMain.Select()
        End With

    End Sub

#End Region

End Class
