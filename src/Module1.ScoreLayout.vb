Partial Module Module1

    ''' <summary>
    ''' Builds a pane for the current Score. For fMain.picScore it clears the notes, ties,
    ''' accidentals, half cadences and the old per-area controls, lays out systems and bars, draws
    ''' the staves into flagScore and creates each area's position label, chord label, chord box,
    ''' key box and key label. Chord labels take their saved state from colChordLabelTemp when a
    ''' file is being opened; with IsEditable the saved lock is dropped, as on unfreezing. For
    ''' fChord.picChord it draws the single system and fills the chord tree and the Modulate list.
    ''' With Score.Bars = 0 the score pane stays blank and has no areas.
    ''' </summary>
    Public Sub Score_Initialize(ByVal Canvas As PictureBox, ByVal IsEditable As Boolean)
        Dim Key As Short = Score.Tonality(0)
        Dim IsMinor As Boolean = Score.IsMinor(0)
        ' Key names are 5-character blocks per language; language 2 reads block 0.
        Dim Language As Short = User.LanguageMusical
        If Language = 2 Then Language = 0

        ReDim ArrayTonality(60)
        BuildTonality(Key, False)
        BuildBoxTonality(Key, IsMinor)

        If Canvas.Name = "picChord" Then
            Dim ChordImage As New Bitmap(Canvas.Width, Canvas.Height)
            Dim G As Graphics = Graphics.FromImage(ChordImage)
            G.FillRectangle(clrChord, 0, 0, Canvas.Width, Canvas.Height)
            Staff_Draw(G, 1, LeftMargin, Canvas.Width, False)
            G.Dispose()
            Canvas.BackgroundImage = ChordImage

            With fChord
                .SelTonality = Key
                .SelIsMinor = IsMinor
                ChordTreeView(IsMinor)
                ' Same rows and names as the key list of a chord label, without its blank entry.
                With .ModulateToolStripComboBox
                    .Items.Clear()
                    For I As Integer = 0 To (CInt(IsMinor) + 1) * 6 * Math.Abs(CShort(ScorePlus.MoreModulate)) + 8
                        .Items.Add(fIndicator.KeyString(BoxTonality(I, 0), CBool(BoxTonality(I, 1))).Substring(Language * 5, 5).TrimEnd)
                    Next
                    .SelectedIndex = 0
                End With
            End With
            Exit Sub
        End If

        'RESET
        colNotes.Clear()
        colTies.Clear()
        colSharpFlat.Clear()
        colHalfCadence.Clear()
        For Each OldCollection As Collection In New Collection() {collblPos, colChordLabel, colChordBox, colKeyBox, colKeyLabel}
            For Each OldControl As Control In OldCollection
                OldControl.Dispose()
            Next
            OldCollection.Clear()
        Next
        If cNote Is Nothing Then cNote = New clsNotes(0)
        MaxNotesIndex = 0
        MaxTieIndex = 0
        MaxSharpFlatIndex = 0
        MaxChordLabelIndex = 0
        MaxChordBoxIndex = 0
        CurNoteIndex = 0
        CurInsertArea = 0
        StaticCount = 0
        NotesCount = 0
        fMain.CurPosIndex = 0

        'LAYOUT
        ' A bar is iSteps slots wide plus half a slot, and the first slot sits 3/4 of a slot after
        ' the bar line, as in the print layout. The systems share one width, the widest natural
        ' one, and the other systems spread their bars across it.
        Dim iSteps As Short = Score.TimeSignature_Upper * Score.Resolution
        Dim AreaCount As Integer = Score.Bars * iSteps
        Dim BarWidth As Single = NoteWidth * (iSteps + 0.5F)
        Dim ClefSpace As Single = ClefWidth + HalfWidth * Math.Abs(Key)
        Dim Steps, BarInStep, Slot, Bar, Area As Integer

        StepCount = 0
        StepWidth = 0
        If Score.Bars > 0 Then
            ' Bars per system fit IntStepWidth, at least one. They are then spread evenly, the
            ' later systems taking one bar more: 5 bars at 4 per system give 2 and 3.
            Dim BarsMax As Integer = Math.Max(1, Int((IntStepWidth - ClefSpace - TimeSigWidth) / BarWidth))
            StepCount = (Score.Bars - 1) \ BarsMax + 1
        End If
        ReDim BarsForStep(StepCount)
        ReDim StepFirstArea(StepCount + 1)
        For Steps = 1 To StepCount
            BarsForStep(Steps) = Score.Bars \ StepCount
            If Steps > StepCount - Score.Bars Mod StepCount Then BarsForStep(Steps) += 1
            StepWidth = Math.Max(StepWidth, StepClefSpace(Steps, ClefSpace) + BarsForStep(Steps) * BarWidth)
        Next

        ReDim NotesPositionX(StepCount, BarsForStep(StepCount), iSteps)
        ReDim NotesPositionXA(AreaCount)
        ReDim ArrayVirticalLine(Score.Bars, 4)
        ReDim ArrayLabelPos(AreaCount, 1)
        ReDim colAreaNotesIndex(AreaCount)
        For Area = 0 To AreaCount
            colAreaNotesIndex(Area) = New Collection
        Next

        ' ArrayVirticalLine(b) is the line closing bar b, from the top line of the upper staff to
        ' the bottom line of the lower one; entry 0 is the opening line of the first system.
        ArrayVirticalLine(0, 1) = LeftMargin
        ArrayVirticalLine(0, 2) = GetScoreY(1, 1) - 1
        ArrayVirticalLine(0, 3) = LeftMargin
        ArrayVirticalLine(0, 4) = GetScoreY(4, 1) - 1
        Area = 0
        For Steps = 1 To StepCount
            Dim StepBarWidth As Single = (StepWidth - StepClefSpace(Steps, ClefSpace)) / BarsForStep(Steps)
            Dim SlotWidth As Single = StepBarWidth / (iSteps + 0.5F)
            StepFirstArea(Steps) = Area + 1
            For BarInStep = 1 To BarsForStep(Steps)
                Dim BarX As Single = LeftMargin + StepClefSpace(Steps, ClefSpace) + StepBarWidth * (BarInStep - 1)
                Bar += 1
                ArrayVirticalLine(Bar, 1) = BarX + StepBarWidth
                ArrayVirticalLine(Bar, 2) = GetScoreY(1, Steps) - 1
                ArrayVirticalLine(Bar, 3) = BarX + StepBarWidth
                ArrayVirticalLine(Bar, 4) = GetScoreY(4, Steps) - 1
                For Slot = 1 To iSteps
                    Area += 1
                    NotesPositionX(Steps, BarInStep, Slot) = BarX + SlotWidth * 3 / 4 + SlotWidth * (Slot - 1)
                    NotesPositionXA(Area) = NotesPositionX(Steps, BarInStep, Slot)
                Next
            Next
        Next
        StepFirstArea(StepCount + 1) = AreaCount + 1

        'DRAW
        fMain.AutoScrollPosition = New Point(0, 0)
        ' A score takes just its systems, fMain scrolling over them; an empty one the client
        ' area, as frmMain_Load gives it.
        With Canvas
            If Score.Bars > 0 Then
                .Width = CInt(StepWidth) + LeftMargin * 2
                .Height = CInt(100 + 271.2F * StepCount)
            Else
                .Width = fMain.ClientRectangle.Width
                .Height = fMain.ClientRectangle.Height - 50
            End If
        End With
        If flagGraphics IsNot Nothing Then flagGraphics.Dispose()
        flagScore = New Bitmap(Canvas.Width, Canvas.Height)
        flagGraphics = Graphics.FromImage(flagScore)
        Note.Score_Paint(0, 0, Canvas.Width, Canvas.Height, clrScore, Canvas)
        For Steps = 1 To StepCount
            Staff_Draw(flagGraphics, Steps, LeftMargin, LeftMargin + StepWidth, Steps = 1)
        Next
        For Bar = 1 To Score.Bars
            flagGraphics.DrawLine(Pens.Black, ArrayVirticalLine(Bar, 1), ArrayVirticalLine(Bar, 2), ArrayVirticalLine(Bar, 3), ArrayVirticalLine(Bar, 4))
        Next
        Canvas.BackgroundImage = flagScore

        'CONTROLS
        ' Per area, in area order so that label, box and key box share Index = area: a position
        ' label 16 px above the upper staff, then the chord label, its hidden chord and key boxes
        ' and the key label under the lower staff.
        Dim ChordSelectedHandler As EventHandler = CType([Delegate].CreateDelegate(GetType(EventHandler), fMain, "ChordBox_SelectedIndexChanged"), EventHandler)
        Canvas.SuspendLayout()
        Area = 0
        Bar = 0
        For Steps = 1 To StepCount
            For BarInStep = 1 To BarsForStep(Steps)
                Bar += 1
                For Slot = 1 To iSteps
                    Area += 1
                    Dim X As Single = NotesPositionXA(Area)
                    Dim ChordY As Single = GetScoreY(4, Steps) + 30

                    Dim PosLabel As New Label
                    With PosLabel
                        .Parent = Canvas
                        .Tag = Area
                        .BorderStyle = BorderStyle.FixedSingle
                        .BackColor = clrlblPosInit
                        .Width = lblPosSize
                        ' The first slot of each beat is taller, as frmMain restores it.
                        If (Area + Score.Resolution - 1) Mod Score.Resolution > 0 Then .Height = lblSubPosSize Else .Height = lblPosSize
                        .Left = CInt(X - lblPosSize / 2)
                        .Top = CInt(GetScoreY(1, Steps) - 16 - lblPosSize)
                        ArrayLabelPos(Area, 0) = .Left
                        ArrayLabelPos(Area, 1) = .Top
                        AddHandler .MouseEnter, AddressOf fMain.lblPos_Enter
                        AddHandler .MouseLeave, AddressOf fMain.lblPos_Leave
                        AddHandler .MouseClick, AddressOf fMain.lblPos_Click
                    End With
                    collblPos.Add(PosLabel)

                    Dim ChordLabel As New ChordLabel(Area, Bar, Slot, Steps, X - ChordWidth / 2, ChordWidth)
                    With ChordLabel
                        .Parent = Canvas
                        .Font = New Font(fMain.Font.Name, 8)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .SetBounds(CInt(.DefaultLeft), CInt(ChordY), CInt(.DefaultWidth), 16)
                        .BackColor = clrChordDefault
                        .ContextMenuStrip = fMain.BreakContextMenuStrip
                        If colChordLabelTemp.Contains(CStr(Area)) Then
                            Dim Saved As ChordLabelPropaty = CType(colChordLabelTemp.Item(CStr(Area)), ChordLabelPropaty)
                            .ChordIndex = Saved.ChordIndex
                            .Tag = Saved.Tag
                            If Saved.ChordIndex > 0 Then .Text = fMessage.ChordName(Saved.ChordIndex)
                            .HalfCadence = Saved.HalfCadence
                            If Not IsEditable Then
                                .EnabledChordBox = Saved.Enabled
                                .Locked = Saved.Locked
                            End If
                            If .HalfCadence Then
                                .BackColor = clrHalfCadence
                            ElseIf Not .EnabledChordBox Then
                                .BackColor = clrChordDisable
                            End If
                        Else
                            .Tag = 0
                        End If
                        AddHandler .Click, AddressOf fMain.ChordLabel_Click
                        AddHandler .MouseEnter, AddressOf fMain.ChordLabel_MouseEnter
                        AddHandler .MouseLeave, AddressOf fMain.ChordLabel_MouseLeave
                    End With
                    colChordLabel.Add(ChordLabel)

                    Dim ChordBox As New ChordBox(Area, Steps)
                    With ChordBox
                        .Parent = Canvas
                        .Visible = False
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .Font = ChordLabel.Font
                        .SetBounds(CInt(X - ChordWidth), CInt(ChordY), ChordWidth * 2, 16)
                        .DropDownWidth = ChordWidth * 3
                        AddHandler .SelectedIndexChanged, ChordSelectedHandler
                        AddHandler .MouseLeave, AddressOf fMain.ChordBox_MouseLeave
                        AddHandler .DropDownClosed, AddressOf fMain.ChordBox_DropDownClosed
                    End With
                    colChordBox.Add(ChordBox)

                    Dim KeyBox As New ComboBox
                    With KeyBox
                        .Parent = Canvas
                        .Visible = False
                        .Tag = Area
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .Font = ChordLabel.Font
                        .SetBounds(CInt(X - ChordWidth), CInt(ChordY), ChordWidth * 2, 16)
                        .DropDownWidth = ChordWidth * 3
                        AddHandler .MouseLeave, AddressOf fMain.KeyBox_MouseLeave
                        AddHandler .DropDownClosed, AddressOf fMain.KeyBox_DropDownClosed
                    End With
                    colKeyBox.Add(KeyBox)

                    Dim KeyLabel As New Label
                    With KeyLabel
                        .Parent = Canvas
                        .AutoSize = True
                        .Font = ChordLabel.Font
                        .BackColor = Color.White
                        .Location = New Point(CInt(X - ChordWidth / 2), CInt(ChordY + 18))
                        .Text = fIndicator.KeyString(Score.Tonality(Area), Score.IsMinor(Area)).Substring(Language * 5, 5).TrimEnd
                        ' Shown only where the key differs from the preceding area.
                        .Visible = Score.Tonality(Area) <> Score.Tonality(Area - 1) Or Score.IsMinor(Area) <> Score.IsMinor(Area - 1)
                    End With
                    colKeyLabel.Add(KeyLabel)
                Next
            Next
        Next
        Canvas.ResumeLayout()
        Canvas.Invalidate()
    End Sub

    ''' <summary>
    ''' Space before the first bar of a system: clef and key signature, and on the first system the
    ''' time signature as well. Notes2.Area_Rectangle assumes the same widths.
    ''' </summary>
    Private Function StepClefSpace(ByVal Steps As Integer, ByVal ClefSpace As Single) As Single
        If Steps = 1 Then Return ClefSpace + TimeSigWidth Else Return ClefSpace
    End Function

    ''' <summary>
    ''' Draws one system from X1 to X2: two five-line staves 8 px apart at GetScoreY, the opening
    ''' line, brace, treble and bass clefs and the key signature of Score.Tonality(0), plus the time
    ''' signature when TimeSignature is set. Glyphs and offsets are those of the print preview.
    ''' </summary>
    Private Sub Staff_Draw(ByVal G As Graphics, ByVal Steps As Short, ByVal X1 As Single, ByVal X2 As Single, ByVal TimeSignature As Boolean)
        Dim Key As Short = Score.Tonality(0)
        Dim Y As Single
        Dim GroupCount, LineCount, I As Integer

        For GroupCount = 1 To 2
            Y = GetScoreY(GroupCount * 2 - 1, Steps) - 1
            For LineCount = 1 To 5
                G.DrawLine(Pens.Black, X1, Y, X2, Y)
                Y += LineInterval
            Next
        Next
        G.DrawLine(Pens.Black, X1, GetScoreY(1, Steps) - 1, X1, GetScoreY(4, Steps) - 1)

        G.DrawString("{", New Font(mfont, 120), Brushes.Black, New Rectangle(LeftMargin - 2, (GetScoreY(4, Steps) - GetScoreY(1, Steps)) \ 2 + GetScoreY(1, Steps) + 8, 0, 0), StringFormat)
        G.DrawString("&", New Font(mfont, 58), Brushes.Black, New Rectangle(LeftMargin + 15, GetScoreY(2, Steps) - 4, 0, 0), StringFormat)
        G.DrawString("?", New Font(mfont, 46), Brushes.Black, New Rectangle(LeftMargin + 12, GetScoreY(3, Steps) + 9, 0, 0), StringFormat)

        ' Sharps step (4i + 1) Mod 7 and flats (4i - 1) Mod 7 half-lines, 4 px each; the lower
        ' staff sits 7 px lower relative to its top line.
        Dim KeyFont As New Font(mfont, 40)
        For GroupCount = 1 To 2
            For I = 1 To Math.Abs(Key)
                If Key > 0 Then
                    Y = GetScoreY(GroupCount * 2 - 1, Steps) + 8 * (GroupCount - 1) + 23 - 4 * ((4 * I + 1) Mod 7) - 2 - (GroupCount - 1)
                    G.DrawString("#", KeyFont, Brushes.Black, New Rectangle(LeftMargin + ClefWidth + HalfWidth * (I - 1), Y, 0, 0), StringFormat)
                Else
                    Y = GetScoreY(GroupCount * 2 - 1, Steps) + 8 * (GroupCount - 1) + 7 + 4 * ((4 * I - 1) Mod 7) - (GroupCount - 1) - 2
                    G.DrawString("b", KeyFont, Brushes.Black, New Rectangle(LeftMargin + ClefWidth + HalfWidth * (I - 1), Y, 0, 0), StringFormat)
                End If
            Next
        Next

        If TimeSignature Then
            Dim TimeFont As New Font(mfont, 44)
            Dim X As Single = LeftMargin + ClefWidth + HalfWidth * Math.Abs(Key) + 5
            For GroupCount = 1 To 2
                Y = GetScoreY(GroupCount * 2 - 1, Steps)
                ' A two-digit upper figure is drawn as "1" and its units digit, 12 px apart.
                If Score.TimeSignature_Upper >= 10 Then
                    G.DrawString("1", TimeFont, Brushes.Black, New Rectangle(X - 4, Y + 10, 0, 0), StringFormat)
                    G.DrawString(CStr(Score.TimeSignature_Upper - 10), TimeFont, Brushes.Black, New Rectangle(X + 8, Y + 10, 0, 0), StringFormat)
                Else
                    G.DrawString(CStr(Score.TimeSignature_Upper), TimeFont, Brushes.Black, New Rectangle(X, Y + 10, 0, 0), StringFormat)
                End If
                G.DrawString(CStr(Score.TimeSignature_Lower), TimeFont, Brushes.Black, New Rectangle(X, Y + 26, 0, 0), StringFormat)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills BoxTonality with the keys a modulation may reach from Key: row 0 the key itself, then
    ''' its dominant and subdominant keys, their relative keys, and the parallel keys of all three.
    ''' In major, rows 9 to 14 add the relative majors of those parallels and the parallel majors of
    ''' the relatives. Column 1 is CShort(IsMinor), −1 or 0. Keys beyond 7 accidentals are written
    ''' enharmonically.
    ''' </summary>
    Private Sub BuildBoxTonality(ByVal Key As Short, ByVal IsMinor As Boolean)
        Dim Shift() As Short
        Dim Minor() As Short
        If IsMinor Then
            Shift = New Short() {0, 1, -1, 0, 1, -1, 3, 4, 2}
            Minor = New Short() {-1, -1, -1, 0, 0, 0, 0, 0, 0}
        Else
            Shift = New Short() {0, 1, -1, 0, 1, -1, -3, -2, -4, -3, -2, -4, 3, 4, 2}
            Minor = New Short() {0, 0, 0, -1, -1, -1, -1, -1, -1, 0, 0, 0, 0, 0, 0}
        End If
        For I As Integer = 0 To Shift.Length - 1
            Dim Tonality As Short = Key + Shift(I)
            If Tonality > 7 Then Tonality -= 12
            If Tonality < -7 Then Tonality += 12
            BoxTonality(I, 0) = Tonality
            BoxTonality(I, 1) = Minor(I)
        Next
    End Sub
End Module
