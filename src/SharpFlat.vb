''' <summary>
''' Keeps and draws accidental glyphs attached to notes on the score. There is one SharpFlat per
''' accidental, held in the shared colSharpFlat collection. Methods work on those objects through
''' their index rather than on Me; the exception is HalfDisable, which also uses its own Bar as a
''' loop marker. HalfNote chooses a note's glyph string from its pitch, its staff position, its step
''' and any accidental it is linked to. HalfInterval then creates and draws the object, shifts the
''' note's pitch, and spreads the link to later notes at that position in the bar and to another
''' voice in the same area. Delete and HalfDisable undo this and hand the link on, while HalfMove,
''' HalfVisible and EraseHalf redraw through the main form.
''' </summary>
Public Class SharpFlat
    Private sArea As Integer
    Private sBar As Integer
    Private sColor As Brush
    Private sEnabled As Boolean
    Private sIndex As Integer
    ''' <summary>
    ''' Set on an accidental already drawn when a new one lands on it (same X, Y within 16). It
    ''' holds the new one's index, and HalfDisable uses it to move that one back to its own note.
    ''' </summary>
    Private sLayer As Integer
    Private sLocationX As Single
    Private sLocationY As Single
    Private sLocked As Boolean
    Private sName As String
    ''' <summary>
    ''' Index of the note this accidental was created for. That note's LinkItem holds this
    ''' accidental's index in return, and HalfDisable clears it.
    ''' </summary>
    Private sLinkNote As Integer
    Private sParent As PictureBox
    Private sPosition As Int16
    ''' <summary>
    ''' HalfInterval stores the requested step plus the note's offset above the position's False
    ''' GetPitchNumber result. For example, an offset of 1 and a step of 1 store 2.
    ''' </summary>
    Private sUpDown As Int16
    Private sSlide As Single
    Private sSteps As Integer
    Private sVisible As Boolean

    ''' <summary>
    ''' One font per object, used by Draw for every glyph string; the strings HalfNote returns are
    ''' drawn with it exactly as they are.
    ''' </summary>
    Private fNote As New Font("mfont3", 40)

    Public Property Area() As Int32
        Get
            Return sArea
        End Get
        Set(ByVal Value As Int32)
            sArea = Value
        End Set
    End Property
    Public Property Bar() As Int32
        Get
            Return sBar
        End Get
        Set(ByVal Value As Int32)
            sBar = Value
        End Set
    End Property
    Public Property Color() As System.Drawing.Brush
        Get
            Return sColor
        End Get
        Set(ByVal Value As System.Drawing.Brush)
            sColor = Value
        End Set
    End Property
    Public Property Enabled() As Boolean
        Get
            Return sEnabled
        End Get
        Set(ByVal Value As Boolean)
            sEnabled = Value
        End Set
    End Property
    Public Property Index() As Int32
        Get
            Return sIndex
        End Get
        Set(ByVal Value As Int32)
            sIndex = Value
        End Set
    End Property
    Public Property Layer() As Int32
        Get
            Return sLayer
        End Get
        Set(ByVal Value As Int32)
            sLayer = Value
        End Set
    End Property
    Public Property LocationX() As Single
        Get
            Return sLocationX
        End Get
        Set(ByVal Value As Single)
            sLocationX = Value
        End Set
    End Property
    Public Property LocationY() As Single
        Get
            Return sLocationY
        End Get
        Set(ByVal Value As Single)
            sLocationY = Value
        End Set
    End Property
    Public Property Locked() As Boolean
        Get
            Return sLocked
        End Get
        Set(ByVal Value As Boolean)
            sLocked = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property
    Public Property LinkNote() As Int32
        Get
            Return sLinkNote
        End Get
        Set(ByVal Value As Int32)
            sLinkNote = Value
        End Set
    End Property
    Public Property Parent() As System.Windows.Forms.PictureBox
        Get
            Return sParent
        End Get
        Set(ByVal Value As Windows.Forms.PictureBox)
            sParent = Value
        End Set
    End Property
    Public Property Position() As Short
        Get
            Return sPosition
        End Get
        Set(ByVal Value As Short)
            sPosition = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as Int32 over an Int16 field, so setting a value outside the Int16 range throws an
    ''' OverflowException.
    ''' </summary>
    Public Property UpDown() As Int32
        Get
            Return sUpDown
        End Get
        Set(ByVal Value As Int32)
            sUpDown = Value
        End Set
    End Property
    Public Property Slide() As Single
        Get
            Return sSlide
        End Get
        Set(ByVal Value As Single)
            sSlide = Value
        End Set
    End Property
    Public Property Steps() As Int32
        Get
            Return sSteps
        End Get
        Set(ByVal Value As Int32)
            sSteps = Value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Return sVisible
        End Get
        Set(ByVal Value As Boolean)
            sVisible = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the glyph string for note Index after a step of UpDown. FlatSharp is the difference
    ''' between the two GetPitchNumber results for the note's position in Area, and PitchOffset is
    ''' the note's pitch above the False result. Only the sign of UpDown is used. "Default" is never
    ''' returned for a note whose LinkItem is 0. An offset or FlatSharp value not found in the
    ''' tables gives "".
    ''' </summary>
    Public Function HalfNote(ByVal Index As Integer, ByVal UpDown As Int16, ByVal Area As Int32) As String
        'Here to determine what note is to be called (Sharp, flat, natural etc..) 
        'on the basis of where it is in the scale (pitchnumber)and what notes around it are 
        'dependent on the note position within that scale eg: B# and Cb:"cave"
        Dim OctaveNumber, FlatSharp, PitchOffset, LinkUpDown As Int16
        Dim OctaveFlatSharp, LinkedNote As Int32
        Dim ReturnedNote As String
        Dim SF1, SF2 As SharpFlat
        OctaveNumber = cNote.Position(Index)
        FlatSharp = GetPitchNumber(OctaveNumber, False, Area) - GetPitchNumber(OctaveNumber, True, Area)
        OctaveFlatSharp = cNote.LinkItem(Index)
        ReturnedNote = ""
        ' For example, a pitch of 61 where the False result is 60 gives a PitchOffset of 1.
        PitchOffset = cNote.PitchNumber(Index) - GetPitchNumber(OctaveNumber, False, Area)
        '... checs linked note
        If cNote.LinkOther(Index) > 0 Then
            SF1 = colSharpFlat(cNote.LinkOther(Index))
            LinkUpDown = SF1.UpDown
            If OctaveFlatSharp > 0 Then
                SF2 = colSharpFlat(OctaveFlatSharp)
                LinkedNote = SF1.LinkNote
                If UpDown = 0 And cNote.PitchNumber(Index) = cNote.PitchNumber(LinkedNote) Then
                    Return "Default"
                End If
            End If
            ' In these linked tables, a positive step gives the same string as the next higher
            ' PitchOffset row with a zero step. For example, offset 0 with UpDown 1 and offset 1
            ' with UpDown 0 both give "#" here.
            If FlatSharp = 0 Then
                Select Case PitchOffset
                    Case 2
                        If UpDown < 0 Then
                            ReturnedNote = "#"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = ""
                        Else : ReturnedNote = "N"
                        End If
                    Case 1
                        If UpDown < 0 Then
                            ReturnedNote = "n"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "N"
                        Else : ReturnedNote = "#"
                        End If
                    Case 0
                        If UpDown < 0 Then
                            ReturnedNote = "b"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "#"
                        Else : ReturnedNote = "n"
                        End If
                    Case -1
                        If UpDown < 0 Then
                            ReturnedNote = "/"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "n"
                        Else : ReturnedNote = "b"
                        End If
                    Case -2
                        If UpDown < 0 Then
                            ReturnedNote = ""
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "b"
                        Else : ReturnedNote = "/"
                        End If
                End Select
            ElseIf FlatSharp = 1 Then
                ' With FlatSharp 1, offset 0 and a zero step give "#", whereas FlatSharp 0 gives
                ' "n" for the same row.
                Select Case PitchOffset
                    Case 1
                        If UpDown < 0 Then
                            ReturnedNote = "#"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = ""
                        Else : ReturnedNote = "N"
                        End If
                    Case 0
                        If UpDown < 0 Then
                            ReturnedNote = "n"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "N"
                        Else : ReturnedNote = "#"
                        End If
                    Case -1
                        If UpDown < 0 Then
                            ReturnedNote = "b"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "#"
                        Else : ReturnedNote = "n"
                        End If
                    Case -2
                        If UpDown < 0 Then
                            ReturnedNote = ""
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "n"
                        Else : ReturnedNote = "b"
                        End If
                End Select
            ElseIf FlatSharp = -1 Then
                ' With FlatSharp -1, offset 0 and a zero step give "b". Offsets outside -1 to 2
                ' leave ReturnedNote as "".
                Select Case PitchOffset
                    Case 2
                        If UpDown < 0 Then
                            ReturnedNote = "n"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = ""
                        Else : ReturnedNote = "#"
                        End If
                    Case 1
                        If UpDown < 0 Then
                            ReturnedNote = "b"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "#"
                        Else : ReturnedNote = "n"
                        End If
                    Case 0
                        If UpDown < 0 Then
                            ReturnedNote = "/"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "n"
                        Else : ReturnedNote = "b"
                        End If
                    Case -1
                        If UpDown < 0 Then
                            ReturnedNote = ""
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "b"
                        Else : ReturnedNote = "/"
                        End If
                End Select
            End If
        Else
            ' A note with its own accidental whose stored net shift is 0, asked for a zero step,
            ' gets "Default" so that accidental can be removed.
            If OctaveFlatSharp > 0 Then
                SF2 = colSharpFlat(OctaveFlatSharp)
                If UpDown = 0 And SF2.UpDown = 0 Then
                    Return "Default"
                End If
            End If
            ' These tables match the linked ones except where a nonzero step brings PitchOffset to
            ' 0, that is offset 1 stepping down or offset -1 stepping up. In those cases "Default"
            ' is returned, because the note lands on the False GetPitchNumber pitch.
            If FlatSharp = 0 Then
                Select Case PitchOffset
                    Case 2
                        If UpDown < 0 Then
                            ReturnedNote = "#"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = ""
                        Else : ReturnedNote = "N"
                        End If
                    Case 1
                        If UpDown < 0 Then
                            ReturnedNote = "Default"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "N"
                        Else : ReturnedNote = "#"
                        End If
                    Case 0
                        If UpDown < 0 Then
                            ReturnedNote = "b"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "#"
                        Else : ReturnedNote = "n"
                        End If
                    Case -1
                        If UpDown < 0 Then
                            ReturnedNote = "/"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "Default"
                        Else : ReturnedNote = "b"
                        End If
                    Case -2
                        If UpDown < 0 Then
                            ReturnedNote = ""
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "b"
                        Else : ReturnedNote = "/"
                        End If
                End Select
            ElseIf FlatSharp = 1 Then
                Select Case PitchOffset
                    Case 1
                        If UpDown < 0 Then
                            ReturnedNote = "Default"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = ""
                        Else : ReturnedNote = "N"
                        End If
                    Case 0
                        If UpDown < 0 Then
                            ReturnedNote = "n"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "N"
                        Else : ReturnedNote = "#"
                        End If
                    Case -1
                        If UpDown < 0 Then
                            ReturnedNote = "b"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "Default"
                        Else : ReturnedNote = "n"
                        End If
                    Case -2
                        If UpDown < 0 Then
                            ReturnedNote = ""
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "n"
                        Else : ReturnedNote = "b"
                        End If
                End Select
            ElseIf FlatSharp = -1 Then
                Select Case PitchOffset
                    Case 2
                        If UpDown < 0 Then
                            ReturnedNote = "n"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = ""
                        Else : ReturnedNote = "#"
                        End If
                    Case 1
                        If UpDown < 0 Then
                            ReturnedNote = "Default"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "#"
                        Else : ReturnedNote = "n"
                        End If
                    Case 0
                        If UpDown < 0 Then
                            ReturnedNote = "/"
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "n"
                        Else : ReturnedNote = "b"
                        End If
                    Case -1
                        If UpDown < 0 Then
                            ReturnedNote = ""
                        ElseIf UpDown > 0 Then
                            ReturnedNote = "Default"
                        Else : ReturnedNote = "/"
                        End If
                    Case Else
                        ReturnedNote = ""
                End Select
            End If
        End If

        'no OctaveFlatSharp = 0, do not delete preliminary if LinkItem=0
        '( we need to keep our LinkSharpFlat for future Linking to this note) 
        If cNote.LinkItem(Index) = 0 And ReturnedNote = "Default" Then
            ' A "Default" with no accidental to remove becomes "" and beeps. HalfInterval, given
            ' "", only redraws and replays the note.
            ReturnedNote = ""
            Beep()
        End If
        Return ReturnedNote
    End Function

    ''' <summary>
    ''' Draws StringName in fNote with its corner 9 px left of and 2 px below (X, Y); the Rectangle
    ''' rounds the Single coordinates to whole pixels. On the main form's canvas the glyph goes into
    ''' flagGraphics, flagScore becomes the background, and the canvas is invalidated. Any other
    ''' canvas is drawn on directly, which a later repaint of that control clears.
    ''' </summary>
    Public Sub Draw(ByVal StringName As String, ByVal Color As Brush, ByVal Canvas As PictureBox, _
    ByVal X As Single, ByVal Y As Single)
        Dim MyGraphics As Graphics = Canvas.CreateGraphics()
        Dim StringGraphic As New Rectangle(X - 9, Y + 2, 0, 0)
        If Canvas.Parent.Name = "frmMain" Then
            flagGraphics.DrawString(StringName, fNote, Color, StringGraphic, StringFormat)
            Canvas.BackgroundImage = flagScore
            Canvas.Invalidate()
        Else
            MyGraphics.DrawString(StringName, fNote, Color, StringGraphic, StringFormat)
        End If
        MyGraphics.Dispose()
    End Sub

    ''' <summary>
    ''' Hides the accidental before disabling it. Both calls ignore Index 0, so passing a LinkItem
    ''' of 0 does nothing.
    ''' </summary>
    Public Sub Delete(ByVal Index As Integer, ByVal Canvas As PictureBox)
        HalfVisible(Index, False)
        HalfDisable(Index)
    End Sub

    ''' <summary>
    ''' Turns off accidental Index and repairs the notes that depended on it. The accidental shifted
    ''' beside it goes back to its place and its note loses its LinkItem. Later notes at the same
    ''' position in the bar are relinked, and one other-voice note in the same area is brought to
    ''' the linked note's pitch.
    ''' </summary>
    Public Sub HalfDisable(ByVal Index As Integer)
        If Index > 0 Then
            Dim SF As SharpFlat = colSharpFlat(Index)
            Dim St, StartBar As Integer
            Dim N As clsNotes
            Dim SN As clsNotes
            St = SF.Area
            StartBar = SF.Bar
            SF.Enabled = False
            ' Layer names the accidental that was drawn 6 px further left to avoid this one. With
            ' this one gone, it is redrawn at its own note's location.
            If SF.Layer > 0 Then
                Dim SF1 As SharpFlat = colSharpFlat(SF.Layer)
                HalfMove(SF1.Index, cNote.LocationX(SF1.LinkNote), cNote.LocationY(SF1.LinkNote), fMain.picScore)
            End If
            SN = colNotes(SF.LinkNote)
            SN.LinkItem(SF.LinkNote) = 0
            Dim ST1, Item, Index1, Bar, NoteNumber As Integer
            ST1 = St + 1
            Bar = Note.GetBar(ST1)
            ' Me.Bar is the start-bar marker for the walk below, so the instance this is called on
            ' has its Bar overwritten.
            Me.Bar = StartBar
            ' Walks the areas after St while they stay in the start bar, stopping after
            ' Score.AreaCount.
            While Me.Bar = Bar
                For Item = 1 To colAreaNotesIndex(ST1).Count
                    Index1 = colAreaNotesIndex(ST1).Item(Item)
                    N = colNotes(Index1)
                    With N
                        If .Position(Index1) = SF.Position And Index1 <> SF.LinkNote And _
                        .Locked(Index1) = False Then
                            ' While the accidental's note is still enabled at this position, later
                            ' notes without their own accidental take its pitch and drop the link.
                            ' The first note with its own accidental ends the walk.
                            If cNote.Position(SF.LinkNote) = .Position(Index1) And _
                            cNote.Enabled(SF.LinkNote) = True Then
                                If .LinkItem(Index1) = 0 Then
                                    .PitchNumber(Index1) = cNote.PitchNumber(SF.LinkNote)
                                    .LinkOther(Index1) = 0
                                Else
                                    .LinkOther(Index1) = 0
                                    Exit While
                                End If
                            ElseIf NoteNumber = 0 Then
                                ' Otherwise the first note still linked to this accidental gets a
                                ' fresh one from HalfNote with a zero step. Its index, kept in
                                ' NoteNumber, becomes the LinkOther of every later matching note;
                                ' a first note linked elsewhere ends the walk.
                                If SF.Index = .LinkOther(Index1) Then
                                    .LinkOther(Index1) = 0
                                    NoteNumber = HalfInterval(HalfNote(Index1, 0, ST1), Index1, 0)
                                Else : Exit While
                                End If
                            Else
                                .LinkOther(Index1) = NoteNumber
                            End If
                        End If
                    End With
                Next Item
                ST1 += 1
                If ST1 > Score.AreaCount Then Exit While
                Bar = Note.GetBar(ST1)
            End While


            ' Next, the first unlocked other-voice note at the same position in St whose pitch
            ' differs is set to the linked note's pitch through the "Delete" path, which also
            ' removes that note's own accidental. For example, a linked pitch of 61 and another of
            ' 60 give Int1 = 1, so the other becomes 61.
            For Item = 1 To colAreaNotesIndex(St).Count
                Index1 = colAreaNotesIndex(St).Item(Item)
                N = colNotes(Index1)
                With N
                    If .Position(Index1) = cNote.Position(SF.LinkNote) And Index1 <> SF.LinkNote And _
                    .Locked(Index1) = False And cNote.Voice(SF.LinkNote) <> cNote.Voice(Index1) Then
                        Dim Int1 As Int16 = cNote.PitchNumber(SF.LinkNote) - _
                        .PitchNumber(Index1)
                        If Int1 <> 0 Then
                            HalfInterval("Delete", Index1, Int1)
                            Exit For
                        End If
                    End If
                End With
            Next Item
            SN = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Erases by redrawing the old area, stores the new location and draws the glyph there. Index 0
    ''' is ignored.
    ''' </summary>
    Public Sub HalfMove(ByVal Index As Integer, ByVal X As Single, ByVal Y As Single, ByVal Canvas As PictureBox)
        If Index > 0 Then
            Dim SF As SharpFlat = colSharpFlat(Index)
            EraseHalf(Index, Canvas)
            SF.LocationX = X
            SF.LocationY = Y
            Draw(SF.Name, SF.Color, Canvas, X, Y)
        End If
    End Sub

    ''' <summary>
    ''' Showing draws the glyph at the stored location on the stored parent; hiding clears the flag
    ''' and redraws the area.
    ''' </summary>
    Public Sub HalfVisible(ByVal Index As Integer, ByVal Visible As Boolean)
        If Index > 0 Then
            Dim SF As SharpFlat = colSharpFlat(Index)
            With SF
                If Visible = True Then
                    Draw(.Name, .Color, .Parent, .LocationX, .LocationY)
                    SF.Visible = True
                Else
                    SF.Visible = False
                    EraseHalf(Index, .Parent)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Applies accidental Name to note Index, moving its pitch by UpDown, and returns the new
    ''' accidental's index, or 0 when none is made. An empty name only redraws and replays.
    ''' "Delete", and "Default" on a note that has an accidental, shift the pitch and remove the
    ''' note's accidental. Any other name replaces the accidental with a new one. The redraw,
    ''' replay, SetEdit and Correct calls at the end run unless an early exit is taken.
    ''' </summary>
    Public Function HalfInterval(ByVal Name As String, ByVal Index As Integer, _
    ByVal UpDown As Int16) As Int32

        'build link and adds linked half to its linked note(the intended)
        Dim Area As Integer = cNote(Index)
        Dim Bar As Integer = cNote.Bar(Index)
        Dim Item, Index1 As Integer
        Dim NoteNumber As Int32
        Dim Parent As PictureBox
        Dim Color As Brush
        Dim LinkOctave, FlatSharp As Int16
        Dim Position As Int16 = cNote.Position(Index)
        Dim OctaveFlatSharp As Int16
        NoteNumber = cNote.LinkOther(Index)
        Dim N As clsNotes
        Dim LocationX As Single = cNote.LocationX(Index)
        Dim LocationY As Single = cNote.LocationY(Index)
        Parent = fMain.picScore
        Color = Brushes.Black
        OctaveFlatSharp = cNote.LinkItem(Index)
        ' Unlike in HalfNote, FlatSharp here is the note's pitch above the False GetPitchNumber
        ' result, taken before the step.
        FlatSharp = cNote.PitchNumber(Index) - GetPitchNumber(Position, False, Area)
        For Item = 1 To colAreaNotesIndex(Area).Count
            Index1 = colAreaNotesIndex(Area).Item(Item)
            N = colNotes(Index1)
            With N
                'also checks if linked note is locked
                If .Position(Index1) = Position And Index1 <> Index And .Locked(Index1) = True Then
                    ' A locked note at the same position in this area blocks the change unless it
                    ' has an accidental and this note has none. A blocked call returns 0 and skips
                    ' the redraw.
                    If .LinkItem(Index1) = 0 Or (.LinkItem(Index1) > 0 And OctaveFlatSharp > 0) Then
                        Exit Function
                    Else
                        Exit For
                    End If
                End If
            End With
        Next Item
        ' A zero step is refused when the note takes its accidental from a note of another voice.
        If UpDown = 0 And NoteNumber > 0 Then
            Dim SF1 As SharpFlat = colSharpFlat(NoteNumber)
            If cNote.Voice(SF1.LinkNote) <> cNote.Voice(Index) Then Exit Function
        End If
        If Name = "Default" And OctaveFlatSharp > 0 Then Name = "Delete"
        If Not Name = "" And Not Name = "Delete" Then
            ' The old accidental is hidden and disabled before the new one takes over the note's
            ' LinkItem.
            If OctaveFlatSharp > 0 Then Delete(OctaveFlatSharp, Parent)
            MaxSharpFlatIndex = MaxSharpFlatIndex + 1
            Dim Value2 As New SharpFlat
            With Value2
                .Index = MaxSharpFlatIndex
                .Name = Name
                .Color = Color
                .Parent = Parent
                .LocationX = LocationX
                .LocationY = LocationY
                ' Stores the net shift. For example, a note 1 above the False result stepped up 1
                ' stores 2.
                .UpDown = UpDown + FlatSharp
                .Area = Area
                .Bar = Bar
                .Position = Position
                .Enabled = True
                .Steps = cNote.Steps(Index)
                .LinkNote = Index
                ' The first enabled, visible accidental at the same X and within 16 px in Y makes
                ' the new one move 6 px left, and that one's Layer records the new index for
                ' HalfDisable.
                For i = 1 To colSharpFlat.Count
                    Dim SF1 As SharpFlat = colSharpFlat(i)
                    With SF1
                        If .Enabled = True And .Visible = True And .LocationX = LocationX And _
                        Math.Abs(.LocationY - LocationY) < 16 Then
                            Value2.LocationX -= 6.0
                            .Layer = Value2.Index
                            Exit For
                        End If
                    End With
                Next i
                .Draw(Name, Color, Parent, .LocationX, .LocationY)
                .Visible = True
                cNote.LinkItem(Index) = MaxSharpFlatIndex
                ' The pitch changes only after the glyph is drawn; the "Delete" branch makes the
                ' same change without drawing.
                cNote.PitchNumber(Index) += UpDown
            End With
            colSharpFlat.Add(Value2, CStr(MaxSharpFlatIndex))
            Note.PasteAfter(Index)
            Dim St As Integer = Area + 1
            Dim NextBar As Integer = Note.GetBar(St)
            ' Walks later areas of the same bar. A locked note at this position gets its own
            ' accidental if it has none, and the walk ends. An unlocked note of the same voice is
            ' linked to the new accidental, taking its pitch if it has no accidental of its own;
            ' one that has its own ends the walk. Other voices are left alone.
            While Bar = NextBar
                For Item = 1 To colAreaNotesIndex(St).Count
                    Index1 = colAreaNotesIndex(St).Item(Item)
                    N = colNotes(Index1)
                    With N
                        If .Position(Index1) = Position And Index1 <> Index Then
                            If .Locked(Index1) = True Then
                                If .LinkItem(Index1) = 0 Then
                                    HalfInterval(HalfNote(Index1, 0, St), Index1, 0)
                                End If
                                Exit While
                                'check only for if below is executed & voice is same
                            ElseIf .Voice(Index1) = cNote.Voice(Index) Then
                                If .LinkItem(Index1) = 0 Then
                                    .LinkOther(Index1) = MaxSharpFlatIndex
                                    .PitchNumber(Index1) = cNote.PitchNumber(Index)
                                Else
                                    .LinkOther(Index1) = MaxSharpFlatIndex
                                    Exit While
                                End If
                            End If
                        End If
                    End With
                Next Item
                St += 1
                If St > Score.AreaCount Then Exit While
                NextBar = Note.GetBar(St)
            End While

            ' In the same area, the first other-voice note at this position with a different pitch
            ' is shifted to match by a recursive call. For example, this note now at 61 and that
            ' one at 60 give PitchN = 1. The recursive call then finds a difference of 0 with this
            ' note and makes no further change for it.
            For Item = 1 To colAreaNotesIndex(Area).Count
                Index1 = colAreaNotesIndex(Area).Item(Item)
                N = colNotes(Index1)
                With N
                    If .Position(Index1) = Position And Index1 <> Index And _
                    .Voice(Index1) <> cNote.Voice(Index) Then
                        Dim PitchN As Int16 = cNote.PitchNumber(Index) - .PitchNumber(Index1)
                        If PitchN <> 0 Then
                            HalfInterval(HalfNote(Index1, PitchN, Area), Index1, PitchN)
                            Exit For
                        End If
                    End If
                End With
            Next Item
            HalfInterval = Value2.Index
        ElseIf Name = "Delete" Then
            ' LinkItem is read before Delete, and HalfDisable clears it on the note. With no
            ' accidental (0), Delete does nothing and only the pitch moves.
            LinkOctave = cNote.LinkItem(Index)
            cNote.PitchNumber(Index) += UpDown
            cSharpFlat.Delete(LinkOctave, Parent)
            Note.PasteAfter(Index)
        End If
        fMain.Area_ReDraw(Area)
        fControl.OneNotePlay(cNote.PitchNumber(Index), 500)
        SetEdit(True)
        fMain.Correct(Index)
    End Function


    ''' <summary>
    ''' Erases by redrawing the accidental's stored area through the main form rather than painting
    ''' over the glyph, so it works on the Area recorded when the accidental was created.
    ''' </summary>
    Private Sub EraseHalf(ByVal Index As Integer, ByVal Canvas As PictureBox)
        Dim SF As SharpFlat = colSharpFlat(Index)
        Dim Index1 As Integer = SF.LinkNote
        Dim Area As Integer = SF.Area
        fMain.Area_ReDraw(Area)
    End Sub
End Class
