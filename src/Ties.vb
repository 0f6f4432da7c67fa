''' <summary>
''' Each Ties object holds one tie's drawing geometry in its public fields, while the indexed
''' properties read and write those fields on the entries of the shared colTies collection, looked
''' up by tie number. Load gives a new tie the next number from MaxTieIndex, adds it to colTies, and
''' links it with its start and end notes in cNote. It then calls the five-argument Draw_Tie, which
''' computes the arc geometry, draws it on flagGraphics and stores it through the properties. The
''' two-argument Draw_Tie replays that stored geometry without recomputing it. Delete only disables
''' an entry and clears the note links; it never removes the entry from colTies.
''' </summary>
Public Class Ties
    Public tAreaE As Integer
    Public tAreaS As Integer
    ''' <summary>
    ''' Angles in degrees as passed to DrawArc. The fields ending in 1 describe the first arc, and
    ''' the fields ending in 2 are written only for stepped ties, where tMultiSteps is True.
    ''' </summary>
    Public tDegreeLength1 As Single
    Public tDegreeLength2 As Single
    Public tDegreeStart1 As Single
    Public tDegreeStart2 As Single
    Public tBeginBar As Short
    Public tBeginStep As Short
    Public tEnabled As Boolean
    Public tHeight As Single
    Public tIndex As Integer
    Public tMultiSteps As Boolean
    Public tNoteIndex1 As Integer
    Public tNoteIndex2 As Integer
    Public tPart As Short
    Public tTiePen As Pen
    ''' <summary>
    ''' Holds +1 or -1 from the voice's parity. Both DrawArc angles are multiplied by it, which
    ''' flips the arc above or below the notes.
    ''' </summary>
    Public tUL As Short
    Public tWidth1 As Single
    Public tWidth2 As Single
    Public tX1 As Single
    Public tX2 As Single
    Public tY1 As Single
    Public tY2 As Single
    ''' <summary>
    ''' As the default property, Ties(i) yields AreaS. Every property below follows the same
    ''' pattern, indexing colTies with the tie number, so the entry must already be in colTies
    ''' before any property is used.
    ''' </summary>
    Default Public Property AreaS(ByVal Index As Integer) As Integer
        Get
            AreaS = colTies(Index).tAreaS
        End Get
        Set(ByVal Value As Integer)
            colTies(Index).tAreaS = Value
        End Set
    End Property
    Public Property AreaE(ByVal Index As Integer) As Integer
        Get
            AreaE = colTies(Index).tAreaE
        End Get
        Set(ByVal Value As Integer)
            colTies(Index).tAreaE = Value
        End Set
    End Property
    Public Property DegreeLength1(ByVal Index As Integer) As Single
        Get
            DegreeLength1 = colTies(Index).tDegreeLength1
        End Get
        Set(ByVal Value As Single)
            colTies(Index).tDegreeLength1 = Value
        End Set
    End Property
    Public Property DegreeLength2(ByVal Index As Integer) As Single
        Get
            DegreeLength2 = colTies(Index).tDegreeLength2
        End Get
        Set(ByVal Value As Single)
            colTies(Index).tDegreeLength2 = Value
        End Set
    End Property
    Public Property DegreeStart1(ByVal Index As Integer) As Single
        Get
            DegreeStart1 = colTies(Index).tDegreeStart1
        End Get
        Set(ByVal Value As Single)
            colTies(Index).tDegreeStart1 = Value
        End Set
    End Property
    Public Property DegreeStart2(ByVal Index As Integer) As Single
        Get
            DegreeStart2 = colTies(Index).tDegreeStart2
        End Get
        Set(ByVal Value As Single)
            colTies(Index).tDegreeStart2 = Value
        End Set
    End Property
    Public Property BeginBar(ByVal Index As Integer) As Short
        Get
            BeginBar = colTies(Index).tBeginBar
        End Get
        Set(ByVal Value As Short)
            colTies(Index).tBeginBar = Value
        End Set
    End Property
    Public Property BeginStep(ByVal Index As Integer) As Short
        Get
            BeginStep = colTies(Index).tBeginStep
        End Get
        Set(ByVal Value As Short)
            colTies(Index).tBeginStep = Value
        End Set
    End Property
    Public Property Enabled(ByVal Index As Integer) As Boolean
        Get
            Enabled = colTies(Index).tEnabled
        End Get
        Set(ByVal value As Boolean)
            colTies(Index).tEnabled = value
        End Set
    End Property
    Public Property Height(ByVal Index As Integer) As Single
        Get
            Height = colTies(Index).tHeight
        End Get
        Set(ByVal value As Single)
            colTies(Index).tHeight = value
        End Set
    End Property
    Public Property TieIndex(ByVal Index As Integer) As Integer
        Get
            TieIndex = colTies(Index).tIndex
        End Get
        Set(ByVal value As Integer)
            colTies(Index).tIndex = value
        End Set
    End Property
    Public Property MultiSteps(ByVal Index As Integer) As Boolean
        Get
            MultiSteps = colTies(Index).tMultiSteps
        End Get
        Set(ByVal value As Boolean)
            colTies(Index).tMultiSteps = value
        End Set
    End Property
    Public Property NoteIndex1(ByVal Index As Integer) As Integer
        Get
            NoteIndex1 = colTies(Index).tNoteIndex1
        End Get
        Set(ByVal Value As Integer)
            colTies(Index).tNoteIndex1 = Value
        End Set
    End Property
    Public Property NoteIndex2(ByVal Index As Integer) As Integer
        Get
            NoteIndex2 = colTies(Index).tNoteIndex2
        End Get
        Set(ByVal Value As Integer)
            colTies(Index).tNoteIndex2 = Value
        End Set
    End Property
    Public Property Part(ByVal Index As Integer) As Short
        Get
            Part = colTies(Index).tPart
        End Get
        Set(ByVal value As Short)
            colTies(Index).tPart = value
        End Set
    End Property
    Public Property TiePen(ByVal Index As Integer) As Pen
        Get
            TiePen = colTies(Index).tTiePen
        End Get
        Set(ByVal value As Pen)
            colTies(Index).tTiePen = value
        End Set
    End Property
    Public Property ULt(ByVal Index As Integer) As Short
        Get
            ULt = colTies(Index).tUL
        End Get
        Set(ByVal value As Short)
            colTies(Index).tUL = value
        End Set
    End Property
    Public Property Width1(ByVal Index As Integer) As Single
        Get
            Width1 = colTies(Index).tWidth1
        End Get
        Set(ByVal value As Single)
            colTies(Index).tWidth1 = value
        End Set
    End Property
    Public Property Width2(ByVal Index As Integer) As Single
        Get
            Width2 = colTies(Index).tWidth2
        End Get
        Set(ByVal value As Single)
            colTies(Index).tWidth2 = value
        End Set
    End Property
    Public Property X1t(ByVal Index As Integer) As Single
        Get
            X1t = colTies(Index).tX1
        End Get
        Set(ByVal value As Single)
            colTies(Index).tX1 = value
        End Set
    End Property
    Public Property X2t(ByVal Index As Integer) As Single
        Get
            X2t = colTies(Index).tX2
        End Get
        Set(ByVal value As Single)
            colTies(Index).tX2 = value
        End Set
    End Property
    Public Property Y1t(ByVal Index As Integer) As Single
        Get
            Y1t = colTies(Index).tY1
        End Get
        Set(ByVal value As Single)
            colTies(Index).tY1 = value
        End Set
    End Property
    Public Property Y2t(ByVal Index As Integer) As Single
        Get
            Y2t = colTies(Index).tY2
        End Get
        Set(ByVal value As Single)
            colTies(Index).tY2 = value
        End Set
    End Property
    ''' <summary>
    ''' Index1 is the start note and Index2 the end note, both indices into cNote.
    ''' </summary>
    Public Sub Load(ByVal Index1 As Integer, ByVal Index2 As Integer, ByVal Canvas As PictureBox)
        ' The number is bumped first, so each new tie gets one more than the highest used so far;
        ' Delete never lowers MaxTieIndex, so numbers are not reused.
        MaxTieIndex = MaxTieIndex + 1
        Dim mIndex As Integer
        Dim NewTie As New Ties
        mIndex = MaxTieIndex
        NewTie.tIndex = mIndex
        ' The add must come before the property writes below, because each of them looks the tie
        ' up in colTies by mIndex.
        colTies.Add(NewTie, CStr(mIndex))

        AreaS(mIndex) = GetAreaNumber(Index1)
        AreaE(mIndex) = GetAreaNumber(Index2)
        BeginStep(mIndex) = cNote.Steps(Index1)

        Enabled(mIndex) = True
        NoteIndex1(mIndex) = Index1
        NoteIndex2(mIndex) = Index2
        Part(mIndex) = cNote.Voice(Index1)
        ' The links are two-way: the start note points forward to the tie and the end note points
        ' back to it, and Delete clears both.
        cNote.TieIndex(Index1) = mIndex
        cNote.TieIndexPre(Index2) = mIndex

        Me.Draw_Tie(mIndex, Index1, Index2, Canvas)

        Call SetEdit(True)
    End Sub
    ''' <summary>
    ''' This is a logical delete; the entry stays in colTies with Enabled set to False.
    ''' </summary>
    Public Sub Delete(ByVal TieIndex As Integer, ByVal Canvas As PictureBox)
        ' The note indices are read before the links are cleared, because they are needed for the
        ' redraw.
        Dim NoteIndex As Integer = NoteIndex1(TieIndex)
        Dim NoteIndex2 As Integer = Me.NoteIndex2(TieIndex)

        ' Delete the tie
        With cNote
            Enabled(TieIndex) = False
            .TieIndexPre(NoteIndex2) = Nothing
            .TieIndex(NoteIndex) = Nothing
            ' Redraws the areas of both notes so the erased arc no longer shows.
            Note.Area_ReDraw(.Area(NoteIndex), .Area(NoteIndex2))
        End With

        Call SetEdit(True)
    End Sub
    ''' <summary>
    ''' Computes the arc geometry from the note positions, draws it on flagGraphics and stores it so
    ''' the two-argument overload can replay it.
    ''' </summary>
    Public Sub Draw_Tie(ByVal Index As Integer, ByVal Index1 As Integer, ByVal Index2 As Integer, ByVal Canvas As PictureBox)
        Try
            Dim StepFactor As Single        ' Horizontal footprint of one step in degrees
            Dim TieWidth As Single
            Dim TieHt As Single             ' Maximum height of ties
            Dim oPen As System.Drawing.Pen  ' Pen used to draw
            Dim ulf As Short                ' Used to change up or down
            Dim X1 As Single, X2 As Single
            Dim Y1 As Single, Y2 As Single
            Dim NoteY As Single
            Dim Voice As Short
            Dim R As Single

            Dim rect As Rectangle

            Dim Ord As Short                ' Ordinal number of the current area
            Dim HalfWidth As Single
            Dim X3 As Single
            Dim Beta As Single

            R = cNote.LocationX(Index1)
            NoteY = cNote.LocationY(Index1)
            X2 = cNote.LocationX(Index2)
            Y2 = cNote.LocationY(Index2)

            ' Select color of pen here
            oPen = New Pen(Color.Black, 1)

            'Set whether these ties point up or down
            Voice = cNote.Voice(Index1)
            ' For example, voice 1 gives 1*2-1 = 1 and voice 2 gives 0*2-1 = -1.
            ulf = (Voice Mod 2) * 2 - 1    '1 for odd voice. -1 for even

            ' Set the height of the ties
            TieHt = 30

            TieWidth = (X2 - R)
            ' Trims each end of the arc by StepFactor degrees, so wider ties are trimmed less. For
            ' a width of 100, StepFactor is 10, the start angle is 10° and the sweep is 160°.
            StepFactor = 1000 / TieWidth

            X1 = R
            ' Y1 is the top of the bounding box. With TieHt 30 it is NoteY - 15, so the ellipse's
            ' horizontal axis passes through the note's Y.
            Y1 = NoteY - (TieHt) / 2        ' Subtract tie_ht to center tie vertically

            ' Set the member variables for this tie
            X1t(Index) = X1
            Y1t(Index) = Y1
            ULt(Index) = ulf

            Height(Index) = TieHt

            ' When both notes share a step, one arc spans the distance between them.
            If cNote.Steps(Index1) = cNote.Steps(Index2) Then
                ' Draw same line tie here
                flagGraphics.DrawArc(oPen, X1, Y1, TieWidth, TieHt, StepFactor * ulf, (180 - StepFactor * 2) * ulf)
                Width1(Index) = TieWidth
                DegreeStart1(Index) = StepFactor
                DegreeLength1(Index) = 180 - StepFactor * 2
            Else
                ' Draw stepped ties here
                MultiSteps(Index) = True
                ' The first arc's width no longer depends on X2. It runs from the start note to
                ' StepWidth + 20 plus three quarters of a note width.
                TieWidth = StepWidth + 20 - R + NoteWidth * 3 / 4

                StepFactor = 1000 / TieWidth
                flagGraphics.DrawArc(oPen, X1, Y1, TieWidth, TieHt, StepFactor * ulf, (180 - StepFactor * 2) * ulf)
                Width1(Index) = TieWidth
                DegreeStart1(Index) = StepFactor
                DegreeLength1(Index) = 180 - StepFactor * 2

                ' Paints white from StepWidth + 21 to the canvas's right edge, over NoteY - 30 to
                ' NoteY + 30, which hides the part of the first arc beyond that X.
                rect = New Rectangle(StepWidth + 20 + 1, NoteY - TieHt, Canvas.Width - (StepWidth + 20), TieHt * 2)
                flagGraphics.FillRectangle(Brushes.White, rect)

                ' The second arc's width comes from the X that NotesAreaX gives for the ordinal
                ' before the end note's area.
                Ord = NotesArea(X2, Y2)
                X3 = NotesAreaX(Ord - 1)
                TieWidth = StepWidth + 20 - X3 + (NoteWidth * 3 / 4)
                StepFactor = 1000 / TieWidth
                HalfWidth = TieWidth / 2
                X3 = HalfWidth - (NoteWidth * 3 / 4)
                ' Beta is the second arc's sweep. For example, with HalfWidth 60 and NoteWidth 40,
                ' X3 = 60 - 30 = 30, Acos(0.5) = 60°, and Beta = 20°. If X3/HalfWidth falls below
                ' -1, Math.Acos returns NaN.
                Beta = Math.Acos(X3 / HalfWidth) * (180 / Math.PI) - 40
                ' The bounding box is placed so that its right edge sits on the end note's X.
                X1 = X2 - TieWidth
                Y1 = Y2 - (TieHt) / 2        ' Subtract tie_ht to center tie vertically
                flagGraphics.DrawArc(oPen, X1, Y1, TieWidth, TieHt, StepFactor * ulf, Beta * ulf)


                ' Set the member variables for this tie
                X2t(Index) = X1
                Y2t(Index) = Y1
                Width2(Index) = TieWidth
                DegreeStart2(Index) = StepFactor
                DegreeLength2(Index) = Beta

            End If
            oPen.Dispose()
        Catch ex As Exception
            ' Any failure is shown in a message box whose caption is fMessage.StringWord(301).
            MessageBox.Show(ex.Message, fMessage.StringWord(301))
        End Try
        ' This call sits outside the Try, so the note areas are redrawn even when drawing failed.
        Call Note.Area_ReDraw(cNote(Index1), cNote(Index2))
    End Sub
    ''' <summary>
    ''' Replays the stored arcs without recomputing them from note positions.
    ''' </summary>
    Public Sub Draw_Tie(ByVal Index As Integer, ByVal Canvas As PictureBox)
        Dim ulf As Short = ULt(Index)                ' Used to change up or down
        Dim X1 As Single
        Dim Y1 As Single
        Dim W1 As Single
        Dim H As Single
        Dim oPen = New Pen(Color.Black, 1)
        Dim DegreeStart1 As Single
        Dim DegreeLength1 As Single
        Dim StepFactor As Single

        X1 = X1t(Index)
        Y1 = Y1t(Index)
        W1 = Width1(Index)
        H = Height(Index)
        DegreeStart1 = Me.DegreeStart1(Index)
        DegreeLength1 = Me.DegreeLength1(Index)
        StepFactor = 1000 / W1

        Dim g As Graphics = Canvas.CreateGraphics

        ' Draws on the canvas directly and also on flagGraphics, the surface the five-argument
        ' overload draws on.
        g.DrawArc(oPen, X1, Y1, W1, H, DegreeStart1 * ulf, DegreeLength1 * ulf)
        flagGraphics.DrawArc(oPen, X1, Y1, W1, H, DegreeStart1 * ulf, DegreeLength1 * ulf)

        If MultiSteps(Index) Then
            ' Y1 - H/2 equals NoteY - TieHt, because Y1 was stored as NoteY - TieHt/2. The mask is
            ' therefore the same rectangle the five-argument overload painted.
            Dim rect = New Rectangle(StepWidth + 20 + 1, Y1 - H / 2, Canvas.Width - (StepWidth + 20), H * 2)
            g.FillRectangle(Brushes.White, rect)
            flagGraphics.FillRectangle(Brushes.White, rect)
            ' The second arc reuses the height H and the same up/down sign.
            X1 = X2t(Index)
            Y1 = Y2t(Index)
            W1 = Width2(Index)
            DegreeStart1 = Me.DegreeStart2(Index)
            DegreeLength1 = Me.DegreeLength2(Index)
            g.DrawArc(oPen, X1, Y1, W1, H, DegreeStart1 * ulf, DegreeLength1 * ulf)
            flagGraphics.DrawArc(oPen, X1, Y1, W1, H, DegreeStart1 * ulf, DegreeLength1 * ulf)
        End If

        g.Dispose()
        oPen.Dispose()
    End Sub
End Class
