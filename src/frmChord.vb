' Builds and shows one chord as notes on a two-staff picture, colour-coded by which chord entry
' each note matched, with accidentals, a colour legend and playback. ChordBuild looks at every
' pitch in the score's four voice ranges, keeps the ones whose pitch class is in the current
' chord, and stores them in colChordNote. Build_All then clears the picture through EraseChord and
' draws the notes it keeps into colViewNote. It also draws their accidentals and calls LabelColor
' to build the legend. The per-voice View* methods and the play timer only read those collections,
' so ChordBuild must run first. X, CurChord, Area and aryOrderColor are fields shared between
' these steps.
Option Strict Off
Option Explicit On
Public Class frmChord

    ''' <summary>
    ''' One candidate note found by ChordBuild. Voice 1 to 4 records which of the score's bass,
    ''' tenor, alto or soprano ranges matched it. Index is a running count across all voices,
    ''' starting at 1.
    ''' </summary>
    Public Structure ChordNote
        Dim Index As Integer
        Dim LocationX As Integer
        Dim LocationY As Integer
        ''' <summary>
        ''' 0 for a bass note, which is matched against chord entry 0. For the upper voices it is
        ''' the first chord entry K (1 to 8) whose pitch class matched. It also selects the drawing
        ''' colour and the legend slot.
        ''' </summary>
        Dim Order As Short
        Dim PitchNumber As Short
        ''' <summary>
        ''' Staff position taken from everything after the first character of the GetPosition
        ''' result. It feeds PositionY, the overlap tests in the Build methods and HalfCheck.
        ''' </summary>
        Dim Position As Short
        Dim Voice As Short
        ''' <summary>
        ''' First digit of the GetPosition result minus 2, so it ranges from -2 to +2 for digits 0
        ''' to 4. HalfCheck treats 0 as needing no accidental and ±2 as double signs.
        ''' </summary>
        Dim Half As Short
    End Structure
    ''' <summary>
    ''' Pairs a colour with an order value.
    ''' </summary>
    Public Structure ColorLabel
        Dim LabelColor As Color
        Dim Order As Short
    End Structure

    ''' <summary>
    ''' Notes that were actually drawn, in drawing order. The accidental pass and the play timer
    ''' both read this collection, so it must match what is on screen.
    ''' </summary>
    Dim colViewNote As New Collection
    ''' <summary>
    ''' Every chord note found by the last ChordBuild call, in rising pitch order with voices 1 to 4
    ''' within a pitch. The per-voice views filter this list.
    ''' </summary>
    Public colChordNote As New Collection
    ''' <summary>
    ''' Swatch and text Label controls created by LabelColor. They are kept here so the next build
    ''' or a full erase can dispose them.
    ''' </summary>
    Dim colColorLabel As New Collection
    ''' <summary>
    ''' Flags for each Order value drawn by Build_All, set to 1 when used. Index 9 is filled from
    ''' index 2 by LabelColor, which is why the array has ten slots while orders only go up to 8.
    ''' </summary>
    Dim aryOrderColor(9) As Short
    ''' <summary>
    ''' Pixels a note is moved right when it sits one staff step above a note already drawn in the
    ''' main column. This keeps neighbouring note heads from overlapping.
    ''' </summary>
    Dim SlideWidth As Short = 12
    ''' <summary>
    ''' Created once, on the first legend label, and reused by later labels.
    ''' </summary>
    Dim LegendFont As Drawing.Font
    ''' <summary>
    ''' Play-timer state. A positive value is the next 1-based index into colViewNote. Zero and
    ''' negative values count ticks after the last note until -16 stops the timer.
    ''' </summary>
    Dim PlayCount As Short
    ''' <summary>
    ''' Chord being displayed. The chord entries 0 to 8 are pitch classes relative to the key.
    ''' HalfCheck(Short) reads this field as well.
    ''' </summary>
    Dim CurChord As Chord
    ''' <summary>
    ''' Horizontal centre of the chord column. ChordBuild sets it, and EraseChord and every
    ''' accidental position are measured from it.
    ''' </summary>
    Dim X As Integer
    ''' <summary>
    ''' Area whose key the second ChordBuild used. HalfCheck(Short) reads it. The first ChordBuild
    ''' overload does not change it.
    ''' </summary>
    Dim Area As Integer
    ''' <summary>
    ''' The picture is shifted 42 px up and 6 px left inside the form. Load and Resize add picY back
    ''' when they lay out the controls below it.
    ''' </summary>
    Dim picY As Integer = -42
    Dim picX As Integer = -6
    ''' <summary>
    ''' Key chosen in the modulation combo box. Tree clicks build chords in this key.
    ''' </summary>
    Public SelTonality As Short
    Public SelIsMinor As Boolean

    ''' <summary>
    ''' Builds the chord in an explicitly given key rather than a score area. It sets the toolbar
    ''' labels and collects every matching pitch from the lowest bass pitch to the highest soprano
    ''' pitch into colChordNote. It then draws everything through Build_All.
    ''' </summary>
    Public Sub ChordBuild(ByVal ChordIndex As Integer, ByVal Tonality As Short, ByVal IsMinor As Boolean)
        ' Key offset in semitones: seven per step of Tonality, and minus three for minor because
        ' CShort(True) is -1. For example, Tonality 2 in major gives 14, and Tonality 0 in minor
        ' gives -3.
        Dim OctaveCorrect As Short = Tonality * 7 + CShort(IsMinor) * 3

        ' The panel holds the legend labels. It stays hidden while they are disposed and rebuilt,
        ' and is shown again at the end.
        pnlChord.Visible = 0
        CurChord = cChord.GetChord(CStr(ChordIndex))
        ToolStriplblName.Text = fMessage.ChordName(ChordIndex)

        'show chord name by symbols
        With CurChord
            ' Moves the chord's root name into the chosen key. The extra 60 keeps the number above
            ' zero for GetNoteString.
            Dim Note0 As Short = StringToNumber(.ChordName1) + 60 + OctaveCorrect
            ' The note string is read as fixed 5-character fields. The second field is taken and
            ' its trailing padding is trimmed.
            Dim ChordName1 As String = GetNoteString(Note0, Tonality - 30).Substring(5, 5).TrimEnd
            Dim ChordNameString As String = ChordName1 + .ChordName2
            ' A non-empty ChordName3 adds a second note after a slash, spelled in the same key.
            If (.ChordName3 <> "") Then
                Dim Note1 As Short = StringToNumber(.ChordName3) + 60 + OctaveCorrect
                Dim ChordName2 As String = GetNoteString(Note1, Tonality - 30).Substring(5, 5).TrimEnd
                ChordNameString = ChordNameString + "/" + ChordName2
            End If
            ToolStriplblChordName.Text = ChordNameString
        End With
        ' The first 5-character field of the key string is shown as the key label.
        ToolStriplblKey.Text = fIndicator.KeyString(Tonality, IsMinor).Substring(0, 5).TrimEnd

        'search notes in all area 
        Dim I As Integer
        ' Clears the previous chord's notes, its used-order flags 0 to 8 and its legend controls
        ' before searching again.
        colChordNote.Clear()
        For J As Integer = 0 To 8 : aryOrderColor(J) = 0 : Next J
        For Each Label As Windows.Forms.Label In colColorLabel : Label.Dispose() : Next
        Dim RangeSopH As Integer = Score.RangeSopH
        Dim RangeBasL As Integer = Score.RangeBasL
        ' The column moves 7 px right for each key-signature accidental of area 0. For example,
        ' Tonality(0) = -3 gives 70 + 21 + NoteWidth/2.
        X = 70 + 7 * Math.Abs(Score.Tonality(0)) + NoteWidth / 2

        ' Each pitch is tested against all four voice ranges, so one pitch can produce up to four
        ' notes, one per voice.
        For PitchNumber As Short = Score.RangeBasL To Score.RangeSopH
            If PitchNumber <= Score.RangeBasH Then
                ' Adding 60 before Mod keeps the dividend positive, since VB's Mod keeps the sign
                ' of a negative dividend. For example, with OctaveCorrect 14, pitch 2 gives
                ' (2+60-14) Mod 12 = 0.
                If CurChord(0) = (PitchNumber + 60 - OctaveCorrect) Mod 12 Then
                    Dim ChordNote As New frmChord.ChordNote
                    I = I + 1
                    ChordNote.Index = I
                    ChordNote.LocationX = X
                    ChordNote.PitchNumber = PitchNumber
                    ' The position string is one accidental digit followed by the staff position.
                    ' For example, "325" gives Position 25 and Half 1.
                    Dim Position As String = GetPosition(PitchNumber, 1, Tonality, IsMinor, ChordIndex)
                    ChordNote.Position = CShort(Position.Substring(1))
                    ChordNote.Half = CShort(Position.Substring(0, 1)) - 2
                    ChordNote.Voice = 1
                    ChordNote.LocationY = PositionY(ChordNote.Position, 1)
                    ChordNote.Order = 0
                    colChordNote.Add(ChordNote)
                End If
            End If

            If PitchNumber >= Score.RangeTnrL And PitchNumber <= Score.RangeTnrH Then
                ' Only the first chord entry that matches sets Order, and Exit For keeps it to one
                ' note per pitch for this voice.
                For K As Short = 1 To 8
                    If CurChord(K) = (PitchNumber + 60 - OctaveCorrect) Mod 12 Then
                        ' In exercise mode the score's own range limits are used as the cut-off
                        ' for tenor, alto and soprano notes.
                        If Not (Score.IsExercises And PitchNumber < RangeBasL) Then
                            Dim ChordNote As New frmChord.ChordNote
                            I = I + 1
                            ChordNote.Index = I
                            ChordNote.LocationX = X
                            ChordNote.PitchNumber = PitchNumber
                            Dim Position As String = GetPosition(PitchNumber, 2, Tonality, IsMinor, ChordIndex)
                            ChordNote.Position = CShort(Position.Substring(1))
                            ChordNote.Half = CShort(Position.Substring(0, 1)) - 2
                            ChordNote.Voice = 2
                            ChordNote.LocationY = PositionY(ChordNote.Position, 1)
                            ChordNote.Order = K
                            colChordNote.Add(ChordNote)
                            Exit For
                        End If
                    End If
                Next
            End If

            If PitchNumber >= Score.RangeAltL And PitchNumber <= Score.RangeAltH Then
                For K As Short = 1 To 8
                    If CurChord(K) = (PitchNumber + 60 - OctaveCorrect) Mod 12 Then
                        If Not (Score.IsExercises And PitchNumber > RangeSopH) Then
                            Dim ChordNote As New frmChord.ChordNote
                            I = I + 1
                            ChordNote.Index = I
                            ChordNote.LocationX = X
                            ChordNote.PitchNumber = PitchNumber
                            Dim Position As String = GetPosition(PitchNumber, 3, Tonality, IsMinor, ChordIndex)
                            ChordNote.Position = CShort(Position.Substring(1))
                            ChordNote.Half = CShort(Position.Substring(0, 1)) - 2
                            ChordNote.Voice = 3
                            ChordNote.LocationY = PositionY(ChordNote.Position, 1)
                            ChordNote.Order = K
                            colChordNote.Add(ChordNote)
                            Exit For
                        End If
                    End If
                Next
            End If

            If PitchNumber >= Score.RangeSopL And PitchNumber <= Score.RangeSopH Then
                For K As Short = 1 To 8
                    If CurChord(K) = (PitchNumber + 60 - OctaveCorrect) Mod 12 Then
                        If Not (Score.IsExercises And PitchNumber > RangeSopH) Then
                            Dim ChordNote As New frmChord.ChordNote
                            I = I + 1
                            ChordNote.Index = I
                            ChordNote.LocationX = X
                            ChordNote.PitchNumber = PitchNumber
                            Dim Position As String = GetPosition(PitchNumber, 4, Tonality, IsMinor, ChordIndex)
                            ChordNote.Position = CShort(Position.Substring(1))
                            ChordNote.Half = CShort(Position.Substring(0, 1)) - 2
                            ChordNote.Voice = 4
                            ChordNote.LocationY = PositionY(ChordNote.Position, 1)
                            ChordNote.Order = K
                            colChordNote.Add(ChordNote)
                            Exit For
                        End If
                    End If
                Next
            End If
        Next

        ' Always redraws the whole picture, even when colChordNote is empty.
        Build_All()

        pnlChord.Visible = 1
    End Sub

    ''' <summary>
    ''' Builds the chord in the key of one score area; area 0 falls back to area 1. In exercise mode
    ''' the voice limits come from cCorrect for that area. Any error is shown in a message box, and
    ''' the legend panel is always made visible again.
    ''' </summary>
    Public Sub ChordBuild(ByVal ChordIndex As Integer, ByVal cArea As Integer)
        Try
            ' The Area field is updated here so that later HalfCheck(Short) calls use this area's
            ' key.
            If cArea = 0 Then Area = 1 Else Area = cArea
            Dim Tonality As Short = Score.Tonality(Area)
            Dim IsMinor As Boolean = Score.IsMinor(Area)
            ' Same key offset formula as the other overload, but the tonality and mode come from
            ' the area.
            Dim OctaveCorrect As Short = Tonality * 7 + CShort(IsMinor) * 3

            pnlChord.Visible = 0
            CurChord = cChord.GetChord(CStr(ChordIndex))
            ToolStriplblName.Text = fMessage.ChordName(ChordIndex)
            With CurChord
                Dim Note0 As Short = StringToNumber(.ChordName1) + 60 + OctaveCorrect
                Dim ChordName1 As String = GetNoteString(Note0, Area).Substring(5, 5).TrimEnd()
                Dim ChordNameString As String = ChordName1 + .ChordName2
                If (.ChordName3 <> "") Then
                    Dim Note1 As Short = StringToNumber(.ChordName3) + 60 + OctaveCorrect
                    Dim ChordName2 As String = GetNoteString(Note1, Area).Substring(5, 5).TrimEnd()
                    ChordNameString = ChordNameString + "/" + ChordName2
                End If
                ToolStriplblChordName.Text = ChordNameString
            End With
            ToolStriplblKey.Text = fIndicator.KeyString(Score.Tonality(Area), Score.IsMinor(Area)).Substring(0, 5).TrimEnd

            Dim I As Integer
            colChordNote.Clear()
            For J As Integer = 0 To 8 : aryOrderColor(J) = 0 : Next J
            For Each Label As Windows.Forms.Label In colColorLabel : Label.Dispose() : Next
            Dim RangeSopH As Integer
            Dim RangeBasL As Integer
            ' With a real area, the soprano ceiling and bass floor are the pitches cCorrect
            ' returns for voices 4 and 1. With area 0, the score's overall range is used.
            If cArea > 0 Then RangeSopH = cCorrect.GetNotePitch(Area, 4, False) : RangeBasL = cCorrect.GetNotePitch(Area, 1, False) Else RangeSopH = Score.RangeSopH : RangeBasL = Score.RangeBasL
            X = 70 + 7 * Math.Abs(Score.Tonality(0)) + NoteWidth / 2

            For PitchNumber As Short = Score.RangeBasL To Score.RangeSopH
                If PitchNumber <= Score.RangeBasH Then
                    If CurChord(0) = (PitchNumber + 60 - OctaveCorrect) Mod 12 Then
                        ' In an exercise on a bass area, a bass note is kept only when its pitch
                        ' equals that bass floor.
                        If Not (Score.IsExercises And Score.IsBase(Area) And PitchNumber <> RangeBasL And cArea > 0) Then
                            Dim ChordNote As New frmChord.ChordNote
                            I = I + 1
                            ChordNote.Index = I
                            ChordNote.LocationX = X
                            ChordNote.PitchNumber = PitchNumber
                            Dim Position As String = GetPosition(PitchNumber, 1, Tonality, IsMinor, ChordIndex)
                            ChordNote.Position = CShort(Position.Substring(1))
                            ChordNote.Half = CShort(Position.Substring(0, 1)) - 2
                            ChordNote.Voice = 1
                            ChordNote.LocationY = PositionY(ChordNote.Position, 1)
                            ChordNote.Order = 0
                            colChordNote.Add(ChordNote)
                        End If
                    End If
                End If

                If PitchNumber >= Score.RangeTnrL And PitchNumber <= Score.RangeTnrH Then
                    For K As Short = 1 To 8
                        If CurChord(K) = (PitchNumber + 60 - OctaveCorrect) Mod 12 Then
                            ' The same bass-area exercise hides tenor notes below the bass floor.
                            If Not (Score.IsExercises And Score.IsBase(Area) And PitchNumber < RangeBasL And cArea > 0) Then
                                Dim ChordNote As New frmChord.ChordNote
                                I = I + 1
                                ChordNote.Index = I
                                ChordNote.LocationX = X
                                ChordNote.PitchNumber = PitchNumber
                                Dim Position As String = GetPosition(PitchNumber, 2, Tonality, IsMinor, ChordIndex)
                                ChordNote.Position = CShort(Position.Substring(1))
                                ChordNote.Half = CShort(Position.Substring(0, 1)) - 2
                                ChordNote.Voice = 2
                                ChordNote.LocationY = PositionY(ChordNote.Position, 1)
                                ChordNote.Order = K
                                colChordNote.Add(ChordNote)
                                Exit For
                            End If
                        End If
                    Next
                End If

                If PitchNumber >= Score.RangeAltL And PitchNumber <= Score.RangeAltH Then
                    For K As Short = 1 To 8
                        If CurChord(K) = (PitchNumber + 60 - OctaveCorrect) Mod 12 Then
                            ' In an exercise on an area that is not a bass area, alto and soprano
                            ' notes above the soprano ceiling are hidden.
                            If Not (Score.IsExercises And Not Score.IsBase(Area) And PitchNumber > RangeSopH) Then
                                Dim ChordNote As New frmChord.ChordNote
                                I = I + 1
                                ChordNote.Index = I
                                ChordNote.LocationX = X
                                ChordNote.PitchNumber = PitchNumber
                                Dim Position As String = GetPosition(PitchNumber, 3, Tonality, IsMinor, ChordIndex)
                                ChordNote.Position = CShort(Position.Substring(1))
                                ChordNote.Half = CShort(Position.Substring(0, 1)) - 2
                                ChordNote.Voice = 3
                                ChordNote.LocationY = PositionY(ChordNote.Position, 1)
                                ChordNote.Order = K
                                colChordNote.Add(ChordNote)
                                Exit For
                            End If
                        End If
                    Next
                End If

                If PitchNumber >= Score.RangeSopL And PitchNumber <= Score.RangeSopH Then
                    For K As Short = 1 To 8
                        If CurChord(K) = (PitchNumber + 60 - OctaveCorrect) Mod 12 Then
                            If Not (Score.IsExercises And Not Score.IsBase(Area) And PitchNumber > RangeSopH) Then
                                Dim ChordNote As New frmChord.ChordNote
                                I = I + 1
                                ChordNote.Index = I
                                ChordNote.LocationX = X
                                ChordNote.PitchNumber = PitchNumber
                                Dim Position As String = GetPosition(PitchNumber, 4, Tonality, IsMinor, ChordIndex)
                                ChordNote.Position = CShort(Position.Substring(1))
                                ChordNote.Half = CShort(Position.Substring(0, 1)) - 2
                                ChordNote.Voice = 4
                                ChordNote.LocationY = PositionY(ChordNote.Position, 1)
                                ChordNote.Order = K
                                colChordNote.Add(ChordNote)
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next

            Build_All()

        Catch ex As Exception
            ' Any failure during lookup, parsing or drawing only shows the exception text.
            MessageBox.Show(ex.Message)
        Finally
            ' Runs on both success and error, so a failed build never leaves the legend panel
            ' hidden.
            pnlChord.Visible = 1
        End Try

    End Sub

    ''' <summary>
    ''' Paints over the chord column and redraws the two five-line staves. When IsSolo is False it
    ''' also disposes the legend labels. The per-voice views pass True, so the legend from the last
    ''' full build stays.
    ''' </summary>
    Private Sub EraseChord(ByVal IsSolo As Boolean)
        Dim G As Drawing.Graphics = picChord.CreateGraphics()
        Dim LineLeft As Short = 35
        Dim LineWidth As Integer = 5 * 8
        ' The cleared strip is 75 px wide and centred on X.
        Dim LineX As Integer = X - (LineWidth + LineLeft) / 2
        Dim LineY As Integer = 100
        ' The rectangle starts 32 px above the first staff line (y 68) and is 1012 px tall,
        ' reaching well past the second staff.
        Dim Rect As Rectangle = New Rectangle(LineX, LineY - 32, LineWidth + LineLeft, LineY + 112 + 800)
        G.FillRectangle(clrChord, Rect)

        ' The lines are 8 px apart: 100, 108, 116, 124, 132. The second staff starts 56 px after
        ' the last line, at 188, 196, 204, 212, 220.
        For LayerCount As Integer = 1 To 2
            For LineCount As Integer = 1 To 5
                G.DrawLine(Pens.Black, LineX, LineY, LineX + LineWidth + LineLeft, LineY)
                ' Leaving the loop on the fifth line skips the 8 px step, so the 56 px gap is
                ' measured from the last line drawn.
                If LineCount = 5 Then Exit For
                LineY = LineY + 8
            Next
            LineY = LineY + 56
        Next
        G.Dispose()

        If IsSolo = False Then
            For Each Label As Object In colColorLabel : Label.Dispose() : Next
        End If
    End Sub

    ''' <summary>
    ''' Lays out the form. The picture is moved up by picY and widened past the client area. The
    ''' legend panel and tree view are stacked below the visible part of the picture. Tooltips are
    ''' loaded from the message tables and the picture is initialised for drawing.
    ''' </summary>
    Private Sub frmChord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With pnlChord
            ' picChord.Height + picY is the picture's visible bottom edge, because the picture
            ' sits 42 px above the top.
            .Location = New Point(0, picChord.Height + picY)
            .Size = New Size(Me.ClientRectangle.Width - 2, 32)
        End With

        With Me.picChord
            .Width = (Me.ClientRectangle.Width) + 10
            .Location = New Point(picX, picY)
        End With

        ToolStripChord1.BringToFront()
        ' The tree starts below the legend panel, which is 32 px tall and holds two 16 px label
        ' rows.
        tvwChord.Location = New Point(0, picChord.Height + picY + pnlChord.Height)

        ToolStriplblChordName.Width = 70

        With fMessage
            ToolStriplblKey.ToolTipText = .StringWord(64)
            ToolStriplblName.ToolTipText = .StringWord(65)
            ToolStriplblChordName.ToolTipText = .StringWord(66)
            ToolStripbtnPlay.ToolTipText = .StringWord(68)
            ChordQuantityToolStripLabel.ToolTipText = .StringDisplay(26)
            ModulateToolStripComboBox.ToolTipText = .StringDisplay(27)
        End With
        Score_Initialize(picChord, False)
    End Sub

    ''' <summary>
    ''' Chooses the accidental symbol for a drawn note from its Half value and the key table. It
    ''' returns an empty string when Half is 0. Only the first character is passed to
    ''' cSharpFlat.Draw.
    ''' </summary>
    Private Function HalfCheck(ByVal ChordNote As frmChord.ChordNote) As String
        Dim Half_Check As String = ""
        Dim Half As Short = ChordNote.Half
        Dim Pos As Short
        Dim Index As Short = ChordNote.Position
        ' Voices 3 and 4 have positions 18 higher than the shared key table. Subtracting 18 makes
        ' both staves index the same entries.
        If ChordNote.Voice > 2 Then Pos = Index - 18 Else Pos = Index
        If Math.Abs(Half) > 0 Then
            If Half > 0 Then
                ' Single sharps depend on the key table at that position. If the key value is
                ' above the default, the result is "N"; below it gives "n"; equal gives "#". Half
                ' = 2 always gives "#".
                If Half = 2 Then
                    Half_Check = "#" '!!double sharp
                ElseIf ArrayTonality(Pos) > ArrayDefaultTonality(Pos) Then
                    Half_Check = "N"
                ElseIf ArrayTonality(Pos) < ArrayDefaultTonality(Pos) Then
                    Half_Check = "n"
                Else
                    Half_Check = "#"
                End If
            Else
                ' Flats mirror the sharp case. A key value above the default gives "n", below
                ' gives "/", and equal gives "b". Half = -2 always gives "b".
                If Half = -2 Then
                    Half_Check = "b" '!!double flats
                ElseIf ArrayTonality(Pos) > ArrayDefaultTonality(Pos) Then
                    Half_Check = "n"
                ElseIf ArrayTonality(Pos) < ArrayDefaultTonality(Pos) Then
                    Half_Check = "/"
                Else
                    Half_Check = "b"
                End If
            End If
        End If
        Return Half_Check
    End Function

    Private Function HalfCheck(ByVal PitchNumber As Short) As String
        Dim Score_Half_Check As String = ""
        Dim HalfT As String = ""
        ' Same key offset formula as ChordBuild, using the Area field. That field has to be set by
        ' the area overload of ChordBuild first.
        Dim Tonic As Short = Score.Tonality(Area) * 7 + CShort(Score.IsMinor(Area)) * 3
        Dim Aug5th As Short = CurChord(3)
        Dim Dim5th As Short = CurChord(5)
        Dim min7th As Short = CurChord(7)
        Dim HalfN As String = ""

        ' For chords with Invert = 1, the degree checked as the raised fifth is chord entry 0
        ' instead of entry 3.
        If CurChord.Invert = 1 Then Aug5th = CurChord(0)
        ' If no entry in 0 to 59 is at or above the pitch, the loop ends without a match and the
        ' result stays empty.
        For I As Integer = 0 To 59
            If ArrayTonality(I) = PitchNumber Then
                HalfN = ""
                Exit For
            ElseIf ArrayTonality(I) > PitchNumber Then
                ' The earliest matching rule wins. The checks run in this order: diminished fifth
                ' of a minor-flagged chord, raised fifth in groups 7 to 10, minor seventh in group
                ' 9, any note in group 12, then the key's mode.
                If CurChord.Minor And (PitchNumber + 60 - Tonic) Mod 12 = Dim5th Then
                    If ArrayTonality(I) < ArrayDefaultTonality(I) Then
                        HalfT = "/"
                    ElseIf ArrayTonality(I) > ArrayDefaultTonality(I) Then
                        HalfT = "n"
                    Else
                        HalfT = "b"
                    End If
                ElseIf CurChord.Group >= 7 And CurChord.Group <= 10 And (PitchNumber + 60 - Tonic) Mod 12 = Aug5th Then
                    If ArrayTonality(I - 1) > ArrayDefaultTonality(I - 1) Then
                        HalfT = "N"
                    ElseIf ArrayTonality(I - 1) < ArrayDefaultTonality(I - 1) Then
                        HalfT = "n"
                    Else
                        HalfT = "#"
                    End If
                ElseIf CurChord.Group = 9 And (PitchNumber + 60 - Tonic) Mod 12 = min7th Then
                    If ArrayTonality(I) < ArrayDefaultTonality(I) Then
                        HalfT = "/"
                    ElseIf ArrayTonality(I) > ArrayDefaultTonality(I) Then
                        HalfT = "n"
                    Else
                        HalfT = "b"
                    End If
                ElseIf CurChord.Group = 12 Then
                    If ArrayTonality(I) < ArrayDefaultTonality(I) Then
                        HalfT = "/"
                    ElseIf ArrayTonality(I) > ArrayDefaultTonality(I) Then
                        HalfT = "n"
                    Else
                        HalfT = "b"
                    End If
                ElseIf Score.IsMinor(Area) Then
                    If CurChord.Group = 10 And (PitchNumber + 60 - Tonic) Mod 12 = min7th Then
                        If ArrayTonality(I) < ArrayDefaultTonality(I) Then
                            HalfT = "/"
                        ElseIf ArrayTonality(I) > ArrayDefaultTonality(I) Then
                            HalfT = "n"
                        Else
                            HalfT = "b"
                        End If
                    Else
                        If ArrayTonality(I - 1) > ArrayDefaultTonality(I - 1) Then
                            HalfT = "N"
                        ElseIf ArrayTonality(I - 1) < ArrayDefaultTonality(I - 1) Then
                            HalfT = "n"
                        ElseIf (PitchNumber + 60 - Tonic) Mod 12 = 11 Then
                            HalfT = "#"
                        ElseIf Score.Tonality(Area) >= 0 Then
                            HalfT = "#"
                        Else
                            HalfT = "b"
                        End If
                    End If
                Else
                    ' In a major key the flat-type comparison is used. The fallback is "#" for
                    ' sharp keys (Tonality > 0) and "b" otherwise.
                    If ArrayTonality(I) < ArrayDefaultTonality(I) Then
                        HalfT = "/"
                    ElseIf ArrayTonality(I) > ArrayDefaultTonality(I) Then
                        HalfT = "n"
                    ElseIf Score.Tonality(Area) > 0 Then
                        HalfT = "#"
                    Else
                        HalfT = "b"
                    End If
                End If
                ' The symbol is followed by the index of the entry just below the pitch.
                HalfN = HalfT + CStr(I - 1)
                Exit For
            End If
        Next
        Score_Half_Check = HalfN
        Return Score_Half_Check
    End Function

    ''' <summary>
    ''' Full redraw. It erases the column, draws each unique candidate with ledger lines and its
    ''' order colour, marks the used orders, then places the accidentals. It finishes by rebuilding
    ''' the legend.
    ''' </summary>
    Private Sub Build_All()
        Dim Slide As Short
        Dim Half_Check As String
        Dim LocX As Integer
        Dim HalfX As Collection
        Dim NoteX As Collection

        Dim Revised As Boolean = False
        colViewNote.Clear()
        ' False also disposes the old legend labels, since LabelColor creates new ones at the end.
        EraseChord(False)
        'erase old setup

        For V As Integer = 1 To colChordNote.Count
            ' ChordNote is a copy taken out of the Collection. Moving it sideways below changes
            ' only what gets drawn and stored in colViewNote, not colChordNote.
            Dim ChordNote As frmChord.ChordNote = colChordNote(V)
            For P As Integer = 1 To colViewNote.Count
                Dim Note As frmChord.ChordNote = colViewNote(P)
                ' A candidate at a staff position already drawn is skipped, so the first voice to
                ' reach a position keeps it.
                If ChordNote.Position = Note.Position Then
                    Revised = True
                    Exit For
                End If
            Next
            ' Upper-voice notes with a position from 21 to 38 are also skipped. Bass notes (Order
            ' 0) are never filtered by this check.
            If ChordNote.Order > 0 Then
                If ChordNote.Position > 20 And ChordNote.Position < 39 Then Revised = True
            End If
            ' The flag is reset here, so every candidate starts its checks as not skipped.
            If Revised Then
                Revised = False
            Else
                If colViewNote.Count > 0 Then
                    For P As Integer = 1 To colViewNote.Count
                        Dim Note As frmChord.ChordNote = colViewNote(P)
                        ' Positions are unique here, so at most one drawn note can trigger this.
                        ' For example, a note at 30 in column X pushes a note at 31 to X+12. A
                        ' note at 32 then sees 31 at X+12, not X, and stays in the main column.
                        If ChordNote.Position - Note.Position = 1 And Note.LocationX = X Then _
                            ChordNote.LocationX = ChordNote.LocationX + SlideWidth
                    Next
                End If
                ' The copy leaves Index unset; nothing in this form reads Index from colViewNote.
                Dim ViewNote As frmChord.ChordNote
                ViewNote.LocationX = ChordNote.LocationX
                ViewNote.LocationY = ChordNote.LocationY
                ViewNote.PitchNumber = ChordNote.PitchNumber
                ViewNote.Position = ChordNote.Position
                ViewNote.Half = ChordNote.Half
                ViewNote.Voice = ChordNote.Voice
                ViewNote.Order = ChordNote.Order
                colViewNote.Add(ViewNote)
                SubLine(picChord, ChordNote.LocationX, ChordNote.LocationY)
                Call Note.Note_Paint("w", ChordNote.LocationX, ChordNote.LocationY, picChord, ChordColor(ChordNote.Order))
                ' Marks this order as used so LabelColor adds a legend entry for it.
                aryOrderColor(ChordNote.Order) = 1
            End If
        Next

        HalfX = New Collection
        NoteX = New Collection
        LocX = X
        ' Accidentals are placed from the last drawn note back to the first. HalfX and NoteX
        ' record the x position and staff position of each accidental already placed.
        For V As Integer = colViewNote.Count To 1 Step -1
            Dim ViewNote As frmChord.ChordNote = colViewNote(V)
            Half_Check = HalfCheck(ViewNote)
            If Half_Check <> "" Then
                'check Flat or Sharp
                For L As Integer = NoteX.Count To 1 Step -1
                    ' Each earlier accidental less than 5 positions above this note adds one 8 px
                    ' step to the left. The first one far enough away ends the scan.
                    If (NoteX(L) - ViewNote.Position) < 5 Then 'check note position
                        Slide = Slide + 1
                    Else
                        If Slide > 0 Then 'slide flat or sharp
                            ' If the accidental just after that far one was already moved left,
                            ' this one goes back to X and the history is cleared. For example,
                            ' positions 30, 27, 24 are drawn at X, X-8 and X.
                            If HalfX(L + 1) < X Then LocX = X : HalfX.Clear() : NoteX.Clear() Else LocX = X - Slide * 8
                            Slide = 0
                        End If
                        Exit For
                    End If
                Next L
                ' Used when every earlier accidental was close: LocX moves 8 px left for each one
                ' counted.
                If Slide > 0 Then LocX = X - Slide * 8 : Slide = 0
                ' Only the first character of the result is drawn; any index suffix is ignored. It
                ' is drawn 1 px left of LocX.
                cSharpFlat.Draw(Half_Check.Substring(0, 1), Brushes.Black, picChord, LocX - 1, ViewNote.LocationY)
                HalfX.Add(LocX)
                NoteX.Add(ViewNote.Position)
                LocX = X
            End If
        Next

        LabelColor()
    End Sub

    ''' <summary>
    ''' Redraws only the bass notes (Voice 1) after the caller has erased the column. It uses the
    ''' same sideways shift for notes one step apart and the same accidental stacking as Build_All,
    ''' with a distance of 6 positions. It does not skip repeated positions, mark legend orders or
    ''' clear the accidental history.
    ''' </summary>
    Private Sub Build_Base()
        Dim Slide As Short
        Dim Half_Check As String
        Dim LocX As Integer
        Dim HalfX As Collection
        Dim NoteX As Collection

        colViewNote.Clear()
        For V As Integer = 1 To colChordNote.Count
            Dim ChordNote As frmChord.ChordNote = colChordNote(V)
            If ChordNote.Voice = 1 Then
                If colViewNote.Count > 0 Then
                    For P As Integer = 1 To colViewNote.Count
                        Dim Note As frmChord.ChordNote = colViewNote(P)
                        If ChordNote.Position - Note.Position = 1 And Note.LocationX = X Then _
                            ChordNote.LocationX = ChordNote.LocationX + SlideWidth
                    Next
                End If
                Dim ViewNote As frmChord.ChordNote
                ViewNote.LocationX = ChordNote.LocationX
                ViewNote.LocationY = ChordNote.LocationY
                ViewNote.PitchNumber = ChordNote.PitchNumber
                ViewNote.Position = ChordNote.Position
                ViewNote.Half = ChordNote.Half
                ViewNote.Voice = ChordNote.Voice
                colViewNote.Add(ViewNote)
                Call Note.Note_Paint("w", ChordNote.LocationX, ChordNote.LocationY, picChord, ChordColor(ChordNote.Order))
                SubLine(picChord, ChordNote.LocationX, ChordNote.LocationY)
            End If
        Next

        HalfX = New Collection
        NoteX = New Collection
        LocX = X
        For V As Integer = colViewNote.Count To 1 Step -1
            Dim ViewNote As frmChord.ChordNote = colViewNote(V)
            Half_Check = HalfCheck(ViewNote)
            If Half_Check <> "" Then
                'check Flat or Sharp
                For L As Integer = NoteX.Count To 1 Step -1
                    ' The threshold here is 6 positions, while Build_All uses 5.
                    If (NoteX(L) - ViewNote.Position) < 6 Then 'check note position
                        Slide = Slide + 1
                    Else
                        If Slide > 0 Then 'slide flat or sharp
                            ' Unlike Build_All, the HalfX and NoteX history is not cleared when
                            ' the accidental goes back to X.
                            If HalfX(L + 1) < X Then LocX = X Else LocX = X - Slide * 8
                            Slide = 0
                        End If
                        Exit For
                    End If
                Next L
                If Slide > 0 Then LocX = X - Slide * 8 : Slide = 0
                ' Drawn exactly at LocX, without the 1 px offset used in Build_All.
                cSharpFlat.Draw(Mid(Half_Check, 1, 1), Brushes.Black, picChord, LocX, ViewNote.LocationY)
                HalfX.Add(LocX)
                NoteX.Add(ViewNote.Position)
                LocX = X
            End If
        Next
    End Sub

    ''' <summary>
    ''' Tenor-only (Voice 2) version of Build_Base. Its logic is the same and it has the same caller
    ''' contract.
    ''' </summary>
    Private Sub Build_Tenor()
        Dim Slide As Short
        Dim Half_Check As String
        Dim LocX As Integer
        Dim HalfX As Collection
        Dim NoteX As Collection

        colViewNote.Clear()
        For V As Integer = 1 To colChordNote.Count
            Dim ChordNote As frmChord.ChordNote = colChordNote(V)
            If ChordNote.Voice = 2 Then
                If colViewNote.Count > 0 Then
                    For P As Integer = 1 To colViewNote.Count
                        Dim Note As frmChord.ChordNote = colViewNote(P)
                        If ChordNote.Position - Note.Position = 1 And Note.LocationX = X Then _
                            ChordNote.LocationX = ChordNote.LocationX + SlideWidth
                    Next
                End If
                Dim ViewNote As frmChord.ChordNote
                ViewNote.LocationX = ChordNote.LocationX
                ViewNote.LocationY = ChordNote.LocationY
                ViewNote.PitchNumber = ChordNote.PitchNumber
                ViewNote.Position = ChordNote.Position
                ViewNote.Half = ChordNote.Half
                ViewNote.Voice = ChordNote.Voice
                colViewNote.Add(ViewNote)
                Call Note.Note_Paint("w", ChordNote.LocationX, ChordNote.LocationY, picChord, ChordColor(ChordNote.Order))
                SubLine(picChord, ChordNote.LocationX, ChordNote.LocationY)
            End If
        Next

        HalfX = New Collection
        NoteX = New Collection
        LocX = X
        For V As Integer = colViewNote.Count To 1 Step -1
            Dim ViewNote As frmChord.ChordNote = colViewNote(V)
            Half_Check = HalfCheck(ViewNote)
            If Half_Check <> "" Then
                'check Flat or Sharp
                For L As Integer = NoteX.Count To 1 Step -1
                    If (NoteX(L) - ViewNote.Position) < 6 Then 'check note position
                        Slide = Slide + 1
                    Else
                        If Slide > 0 Then 'slide flat or sharp
                            If HalfX(L + 1) < X Then LocX = X Else LocX = X - Slide * 8
                            Slide = 0
                        End If
                        Exit For
                    End If
                Next L
                If Slide > 0 Then LocX = X - Slide * 8 : Slide = 0
                cSharpFlat.Draw(Mid(Half_Check, 1, 1), Brushes.Black, picChord, LocX, ViewNote.LocationY)
                HalfX.Add(LocX)
                NoteX.Add(ViewNote.Position)
                LocX = X
            End If
        Next
    End Sub

    ''' <summary>
    ''' Alto-only (Voice 3) version of Build_Base. Its logic is the same and it has the same caller
    ''' contract.
    ''' </summary>
    Private Sub Build_Alto()
        Dim Slide As Short
        Dim Half_Check As String
        Dim LocX As Integer
        Dim HalfX As Collection
        Dim NoteX As Collection

        colViewNote.Clear()
        For V As Integer = 1 To colChordNote.Count
            Dim ChordNote As frmChord.ChordNote = colChordNote(V)
            If ChordNote.Voice = 3 Then
                If colViewNote.Count > 0 Then
                    For P As Integer = 1 To colViewNote.Count
                        Dim Note As frmChord.ChordNote = colViewNote(P)
                        If ChordNote.Position - Note.Position = 1 And Note.LocationX = X Then _
                            ChordNote.LocationX = ChordNote.LocationX + SlideWidth
                    Next
                End If
                Dim ViewNote As frmChord.ChordNote
                ViewNote.LocationX = ChordNote.LocationX
                ViewNote.LocationY = ChordNote.LocationY
                ViewNote.PitchNumber = ChordNote.PitchNumber
                ViewNote.Position = ChordNote.Position
                ViewNote.Half = ChordNote.Half
                ViewNote.Voice = ChordNote.Voice
                colViewNote.Add(ViewNote)
                Call Note.Note_Paint("w", ChordNote.LocationX, ChordNote.LocationY, picChord, ChordColor(ChordNote.Order))
                SubLine(picChord, ChordNote.LocationX, ChordNote.LocationY)
            End If
        Next

        HalfX = New Collection
        NoteX = New Collection
        LocX = X
        For V As Integer = colViewNote.Count To 1 Step -1
            Dim ViewNote As frmChord.ChordNote = colViewNote(V)
            Half_Check = HalfCheck(ViewNote)
            If Half_Check <> "" Then
                'check Flat or Sharp
                For L As Integer = NoteX.Count To 1 Step -1
                    If (NoteX(L) - ViewNote.Position) < 6 Then 'check note position
                        Slide = Slide + 1
                    Else
                        If Slide > 0 Then 'slide flat or sharp
                            If HalfX(L + 1) < X Then LocX = X Else LocX = X - Slide * 8
                            Slide = 0
                        End If
                        Exit For
                    End If
                Next L
                If Slide > 0 Then LocX = X - Slide * 8 : Slide = 0
                cSharpFlat.Draw(Mid(Half_Check, 1, 1), Brushes.Black, picChord, LocX, ViewNote.LocationY)
                HalfX.Add(LocX)
                NoteX.Add(ViewNote.Position)
                LocX = X
            End If
        Next
    End Sub

    ''' <summary>
    ''' Soprano-only (Voice 4) version of Build_Base. Its logic is the same and it has the same
    ''' caller contract.
    ''' </summary>
    Private Sub Build_Soprano()
        Dim Slide As Short
        Dim Half_Check As String
        Dim LocX As Integer
        Dim HalfX As Collection
        Dim NoteX As Collection

        colViewNote.Clear()
        For V As Integer = 1 To colChordNote.Count
            Dim ChordNote As frmChord.ChordNote = colChordNote(V)
            If ChordNote.Voice = 4 Then
                If colViewNote.Count > 0 Then
                    For P As Integer = 1 To colViewNote.Count
                        Dim Note As frmChord.ChordNote = colViewNote(P)
                        If ChordNote.Position - Note.Position = 1 And Note.LocationX = X Then _
                            ChordNote.LocationX = ChordNote.LocationX + SlideWidth
                    Next
                End If
                Dim ViewNote As frmChord.ChordNote
                ViewNote.LocationX = ChordNote.LocationX
                ViewNote.LocationY = ChordNote.LocationY
                ViewNote.PitchNumber = ChordNote.PitchNumber
                ViewNote.Position = ChordNote.Position
                ViewNote.Half = ChordNote.Half
                ViewNote.Voice = ChordNote.Voice
                colViewNote.Add(ViewNote)
                Call Note.Note_Paint("w", ChordNote.LocationX, ChordNote.LocationY, picChord, ChordColor(ChordNote.Order))
                SubLine(picChord, ChordNote.LocationX, ChordNote.LocationY)
            End If
        Next

        HalfX = New Collection
        NoteX = New Collection
        LocX = X
        For V As Integer = colViewNote.Count To 1 Step -1
            Dim ViewNote As frmChord.ChordNote = colViewNote(V)
            Half_Check = HalfCheck(ViewNote)
            If Half_Check <> "" Then
                'check Flat or Sharp
                For L As Integer = NoteX.Count To 1 Step -1
                    If (NoteX(L) - ViewNote.Position) < 6 Then 'check note position
                        Slide = Slide + 1
                    Else
                        If Slide > 0 Then 'slide flat or sharp
                            If HalfX(L + 1) < X Then LocX = X Else LocX = X - Slide * 8
                            Slide = 0
                        End If
                        Exit For
                    End If
                Next L
                If Slide > 0 Then LocX = X - Slide * 8 : Slide = 0
                cSharpFlat.Draw(Mid(Half_Check, 1, 1), Brushes.Black, picChord, LocX, ViewNote.LocationY)
                HalfX.Add(LocX)
                NoteX.Add(ViewNote.Position)
                LocX = X
            End If
        Next
    End Sub

    ''' <summary>
    ''' Note brush for each order value 0 to 8. Any other value gives yellow.
    ''' </summary>
    Private Function ChordColor(ByVal Order As Short) As Brush
        Select Case Order
        Case 0 : Return Brushes.Black
        Case 1 : Return Brushes.DeepSkyBlue
        Case 2 : Return Brushes.DarkViolet
        Case 3 : Return Brushes.DarkGreen
        Case 4 : Return Brushes.DarkMagenta
        Case 5 : Return Brushes.DarkGoldenrod
        Case 6 : Return Brushes.DodgerBlue
        Case 7 : Return Brushes.DeepPink
        Case 8 : Return Brushes.Gray
        Case Else : Return Brushes.Yellow
        End Select
    End Function

    ''' <summary>
    ''' Legend colours. Key 9 returns the colour that ChordColor uses for order 2, because
    ''' LabelColor moves the order-2 flag to slot 9. A real 2 falls through to yellow.
    ''' </summary>
    Private Function ChordColorC(ByVal Order As Short) As Color
        Select Case Order
        Case 0 : Return Color.Black
        Case 1 : Return Color.DeepSkyBlue
        Case 9 : Return Color.DarkViolet
        Case 3 : Return Color.DarkGreen
        Case 4 : Return Color.DarkMagenta
        Case 5 : Return Color.DarkGoldenrod
        Case 6 : Return Color.DodgerBlue
        Case 7 : Return Color.DeepPink
        Case 8 : Return Color.Gray
        Case Else : Return Color.Yellow
        End Select
    End Function

    ''' <summary>
    ''' Builds the legend. For each used order it creates a 34 px wide colour swatch on the top 16
    ''' px row of pnlChord and a text label below it. Entries are packed left to right in the order
    ''' 0, 1, 3 to 8, then the order-2 entry last (slot 9).
    ''' </summary>
    Private Sub LabelColor()
        Dim I As Integer
        Dim LabelModule As Windows.Forms.Label
        Dim LabelString As Windows.Forms.Label
        Dim LabelText As String
        Dim Height As Integer
        Dim Width As Integer
        Dim Index As Short

        For I = 0 To 9
            ' Slot 2 never makes an entry itself. Its flag is copied to slot 9 so the order-2
            ' colour and text are added at the end.
            If I = 2 Then
                aryOrderColor(9) = aryOrderColor(2)
            ElseIf aryOrderColor(I) = 1 Then
                LabelText = ""
                Select Case I
                Case 0
                    LabelText = fMessage.StringWord(71)
                Case 1
                    LabelText = fMessage.StringWord(72)
                Case 9
                    LabelText = fMessage.StringWord(73)
                Case 3
                    LabelText = fMessage.StringWord(74)
                Case 4
                    LabelText = fMessage.StringWord(75)
                Case 5
                    LabelText = fMessage.StringWord(76)
                Case 6
                    LabelText = fMessage.StringWord(77)
                Case 7
                    LabelText = fMessage.StringWord(78)
                Case 8
                    LabelText = fMessage.StringWord(79)
                End Select

                LabelModule = New Windows.Forms.Label
                Height = picChord.Height - 42
                Width = 34
                With LabelModule
                    pnlChord.Controls.Add(LabelModule)
                    .AutoSize = False
                    ' Index counts only the entries made so far, so missing orders leave no gaps.
                    .Location = New Point(Index * Width, 0)
                    .Size = New Size(Width, 16)
                    .BackColor = ChordColorC(I)
                    .Show()
                End With

                LabelString = New Windows.Forms.Label
                With LabelString
                    pnlChord.Controls.Add(LabelString)
                    .AutoSize = False
                    .Location = New Point(Index * Width, 16)
                    .Size = New Size(Width, 16)
                    ' The font is created once at size 7 using the first label's font name, then
                    ' shared by all text labels.
                    If LegendFont Is Nothing Then LegendFont = New Drawing.Font(.Font.Name, 7)
                    .Font = LegendFont
                    .Text = LabelText
                    .Show()
                End With

                Index = Index + 1
                ' Both labels are stored so EraseChord or the next ChordBuild can dispose them.
                colColorLabel.Add(LabelModule)
                colColorLabel.Add(LabelString)
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Starts playback, then gives focus back to the main form.
    ''' </summary>
    Private Sub ToolStripbtnPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripbtnPlay.Click
        OnePlay()
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Starts playback only when a chord has been built and drawn and a chord name is shown. The
    ''' timer does the playing.
    ''' </summary>
    Sub OnePlay()
        If (colChordNote.Count > 0) And (colViewNote.Count > 0) And (ToolStriplblName.Text <> "") Then
            PlayCount = 1
            ' Each tick lasts 50 ms and plays at most one note.
            TimerPlay.Interval = 50
            TimerPlay.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows only the soprano notes of the current chord and keeps the legend. colViewNote then
    ''' holds only those notes, so playback plays only them.
    ''' </summary>
    Sub ViewSoprano()
        If colChordNote.Count > 0 Then EraseChord(True) : Build_Soprano()
        fMain.Select()
    End Sub

    Sub ViewAlto()
        If colChordNote.Count > 0 Then EraseChord(True) : Build_Alto()
        fMain.Select()
    End Sub

    Sub ViewTenor()
        If colChordNote.Count > 0 Then EraseChord(True) : Build_Tenor()
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Same as the other single-voice views, for the bass notes through Build_Base.
    ''' </summary>
    Sub ViewBass()
        If colChordNote.Count > 0 Then EraseChord(True) : Build_Base()
        fMain.Select()
    End Sub

    ''' <summary>
    ''' The tree view fills the height left below the visible picture, the legend panel and the
    ''' toolbar. Subtracting picY adds back the 42 px the picture is shifted up.
    ''' </summary>
    Private Sub frmChord_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        tvwChord.Size = New Size(Me.ClientRectangle.Width - 2, Me.ClientRectangle.Height - picChord.Height - picY - pnlChord.Height - ToolStripChord1.Height)
    End Sub

    ''' <summary>
    ''' The clicked node is made the selected node, so the Tag read below comes from the node under
    ''' the mouse.
    ''' </summary>
    Private Sub tvwChord_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwChord.NodeMouseClick
        Dim treview As System.Windows.Forms.TreeView = CType(sender, System.Windows.Forms.TreeView)
        treview.SelectedNode = e.Node
        ' A node with a missing Tag converts to 0. Nodes with a Tag of 0 or less do not build
        ' anything.
        Dim ChordIndex As Integer = CInt(treview.SelectedNode.Tag)
        If ChordIndex > 0 Then ChordBuild(ChordIndex, SelTonality, SelIsMinor)
        picChord.Select()
    End Sub

    ''' <summary>
    ''' Plays colViewNote in order, one note per tick. A note is played only when its pitch is above
    ''' the entry just before it in the list. Notes that are not above are skipped within the same
    ''' tick. For example, pitches 40, 40, 47 are played as 40 on the first tick and 47 on the
    ''' second.
    ''' </summary>
    Private Sub TimerPlay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerPlay.Tick
        Dim NoteNext As frmChord.ChordNote
        Dim NoteBefore As frmChord.ChordNote

        If PlayCount > 0 Then
            NoteNext = colViewNote(PlayCount)
            ' The first note is always played. After that, each note is compared with its direct
            ' predecessor in the list, not with the last note played.
            If PlayCount > 1 Then
                Do
                    NoteBefore = colViewNote(PlayCount - 1)
                    If NoteNext.PitchNumber > NoteBefore.PitchNumber Then
                        fControl.PlayOne(NoteNext.PitchNumber, 0) : PlayCount = PlayCount + 1
                        Exit Do
                    Else
                        PlayCount = PlayCount + 1
                        ' If the skipping reaches the end of the list, the loop ends without
                        ' playing anything this tick.
                        If PlayCount > colViewNote.Count Then Exit Do Else NoteNext = colViewNote(PlayCount)
                    End If
                Loop
            Else
                fControl.PlayOne(NoteNext.PitchNumber, 0) : PlayCount = PlayCount + 1
            End If
            ' After the last note, the counter goes to 0 and the trailing countdown begins.
            If PlayCount > colViewNote.Count Then PlayCount = 0
        Else
            ' Sixteen more ticks, about 800 ms, pass before the timer stops and PlayOne is called
            ' with zeros.
            PlayCount = PlayCount - 1
            If PlayCount = -16 Then TimerPlay.Enabled = False : PlayCount = 0 : fControl.PlayOne(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Writes a text table of chords to a chosen file, one line per chord. The table has the index,
    ''' the name, the nine chord entries, group, invert, tensions, minor flag and the name parts. It
    ''' loads chord indices 1 to 700 and 1001 to 1500 into collection 0 first.
    ''' </summary>
    Private Sub ToolStripbtnPrintOut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This local hides the CurChord field, so exporting does not change the chord on display.
        Dim CurChord As Chord

        cChord.InitChordCollection(0)
        ' Each index is loaded twice, with second arguments 1 and 0, into the collection that
        ' InitChordCollection just reset.
        For I As Integer = 1 To 700 : cChord.Load(I, 1) : cChord.Load(I, 0) : Next
        For I As Integer = 1001 To 1500 : cChord.Load(I, 1) : cChord.Load(I, 0) : Next
        SaveFileDialog1.FileName = "Chord.txt"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim FileNumber As Integer = FreeFile()
            ' False overwrites any existing file. Encoding.Default writes the text in the system's
            ' ANSI code page.
            Dim SWriter As New System.IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.Default)
            SWriter.WriteLine("Index    Name      Bass 1  2  3  4  5  6  7  8        Group Invert Tensions Minor ChordName")
            ' Every chord held in collection 0 after loading is written, in collection order.
            For I As Integer = 1 To cChord.ChordCount(0)
                CurChord = cChord.GetChord(I, 0)
                With SWriter
                    .Write(CurChord.Index.PadRight(8))
                    .Write(CurChord.Name.PadRight(16))
                    .Write(CurChord(0) & " , ")
                    .Write(CurChord(1) & " , ")
                    .Write(CurChord(2) & " , ")
                    .Write(CurChord(3) & " , ")
                    .Write(CurChord(4) & " , ")
                    .Write(CurChord(5) & " , ")
                    .Write(CurChord(6) & " , ")
                    .Write(CurChord(7) & " , ")
                    .Write(CurChord(8) & "           ")
                    .Write(CurChord.Group & "  ,  ")
                    .Write(CurChord.Invert & "  ,  ")
                    .Write(CurChord.Tensions & "  ,  ")
                    .Write(CurChord.Minor & "  ,  ")
                    .WriteLine(CurChord.ChordName1 & CurChord.ChordName2 & "/" & CurChord.ChordName3)
                End With
            Next
            SWriter.Close()
        End If
        ' The message is shown whether or not the save dialog was confirmed.
        MessageBox.Show("Complete")
    End Sub

    ''' <summary>
    ''' Applies a key chosen from the modulation box to SelTonality and SelIsMinor. The chord on
    ''' display is not rebuilt; the next tree click uses the new key.
    ''' </summary>
    Private Sub ModulateToolStripComboBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModulateToolStripComboBox.DropDownClosed
        Dim box As System.Windows.Forms.ToolStripComboBox = DirectCast(sender, System.Windows.Forms.ToolStripComboBox)
        Dim Index As Short = CShort(box.SelectedIndex)
        If Index >= 0 Then
            ' BoxTonality row Index holds the tonality in column 0 and the mode in column 1. The
            ' mode is compared as -1 for minor and 0 for major, matching CShort of a Boolean.
            If SelTonality <> BoxTonality(Index, 0) Or CShort(SelIsMinor) <> BoxTonality(Index, 1) Then
                ' The chord tree is rebuilt only when the mode changes, not when only the tonality
                ' changes.
                If CShort(SelIsMinor) <> BoxTonality(Index, 1) Then SelIsMinor = CBool(BoxTonality(Index, 1)) : ChordTreeView(SelIsMinor)
                SelTonality = BoxTonality(Index, 0)
                Dim I As Short = User.LanguageMusical
                ' LanguageMusical picks which 5-character field of the key string is shown. Value
                ' 2 uses the same field as 0.
                If I = 2 Then I = 0
                box.Text = fIndicator.KeyString(SelTonality, SelIsMinor).Substring(I * 5, 5).TrimEnd
            End If
        End If
        fMain.Select()
    End Sub
End Class
