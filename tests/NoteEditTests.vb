Imports System.Reflection

''' <summary>
''' Note editing on the sample's score as a user does it under Mono: mouse events on picScore,
''' key presses handed to frmMain as Mono's message loop hands them, the note pop-up and the
''' position label.
''' </summary>
<Collection("Module1")>
Public Class NoteEditTests

    ''' <summary>Raises Target's event through its protected On method Name.</summary>
    Private Shared Sub Raise(ByVal Target As Control, ByVal Name As String, ByVal Args As EventArgs)
        GetType(Control).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    ''' <summary>Moves the mouse to C5 (position 46) in the treble staff of Area and, unless Button is None, clicks.</summary>
    Friend Shared Sub Mouse(ByVal Button As MouseButtons, ByVal Area As Integer)
        Dim At As New MouseEventArgs(Button, 1, CInt(NotesPositionXA(Area)), CInt(NotesAreaY(Area, 46)), 0)
        Raise(fMain.picScore, "OnMouseMove", At)
        If Button <> MouseButtons.None Then Raise(fMain.picScore, "OnMouseDown", At) : Raise(fMain.picScore, "OnMouseUp", At)
    End Sub

    ''' <summary>Opens the sample and clicks a C5 into areas 1 to Count.</summary>
    Private Shared Sub EnterNotes(ByVal Count As Integer)
        TestApp.OpenSample()
        For Area As Integer = 1 To Count
            Mouse(MouseButtons.Left, Area)
        Next
    End Sub

    ''' <summary>A key press (WM_KEYDOWN) as Mono's message loop hands it to the focused frmMain.</summary>
    Private Shared Sub Press(ByVal Key As Keys)
        fMain.PreProcessControlMessage(Message.Create(fMain.Handle, &H100, New IntPtr(Key), IntPtr.Zero))
    End Sub

    <Fact>
    Public Sub EachKeyPressActsOnce()
        EnterNotes(3)
        Mouse(MouseButtons.Left, 1)
        Dim Index As Integer = CurNoteIndex, Position As Integer = cNote.Position(CurNoteIndex)
        Press(Keys.Up)
        Assert.Equal(Position + 1, CInt(cNote.Position(Index)))
        Press(Keys.Right)
        Assert.Equal(2, CInt(cNote.Area(CurNoteIndex)))
        ' In key entry (F4) with the alto (3) chosen by F7, Space passes the given bass (1) and
        ' stops at the tenor (2).
        Press(Keys.F4) : Press(Keys.F7)
        Assert.Equal(3, CInt(fIndicator.lblVoice.Tag))
        Press(Keys.Space)
        Assert.Equal(2, CInt(fIndicator.lblVoice.Tag))
        Press(Keys.F4)
    End Sub

    ''' <summary>
    ''' A right-click on a note entered with no voice opens the pop-up, which offers two voices;
    ''' the first fixes the note's voice and closes the pop-up, which had the focus.
    ''' </summary>
    <Fact>
    Public Sub PopUpItemDoesItsWorkAndCloses()
        EnterNotes(1)
        Mouse(MouseButtons.Right, 1)
        Dim Panel As frmPanel = Application.OpenForms.OfType(Of frmPanel).Single
        TestApp.Pump(300)
        Dim VoiceItem As Label = Panel.Controls.OfType(Of Label).Single(Function(Item) CStr(Item.Tag) = "1")
        Raise(VoiceItem, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.True(Panel.IsDisposed)
        Assert.True(cNote.Voice(CurNoteIndex) > 0)

        ' A note with its own sharp keeps the sharp's pitch when it is clicked and when the pop-up
        ' fixes its voice.
        Dim Index As Integer = CurNoteIndex
        Raise(fMain, "OnKeyDown", New KeyEventArgs(Keys.V))
        Mouse(MouseButtons.Left, 1)
        Assert.Equal(73, CInt(cNote.PitchNumber(Index)))
        cNote.Voice(Index) = -2
        Mouse(MouseButtons.Right, 1)
        Panel = Application.OpenForms.OfType(Of frmPanel).Single
        TestApp.Pump(300)
        VoiceItem = Panel.Controls.OfType(Of Label).Single(Function(Item) CStr(Item.Tag) = "1")
        Raise(VoiceItem, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal(73, CInt(cNote.PitchNumber(Index)))
    End Sub

    <Fact>
    Public Sub HoveredNoteShowsItsPitchName()
        EnterNotes(1)
        Mouse(MouseButtons.None, 1)
        Dim PosLabel As Label = collblPos(1)
        Assert.Equal("C", PosLabel.Text)
        ' The label paints its text as on screen: some pixel of it is dark.
        Using Shot As New Bitmap(PosLabel.Width, PosLabel.Height), Canvas As Graphics = Graphics.FromImage(Shot)
            Canvas.Clear(Color.White)
            Raise(PosLabel, "OnPaint", New PaintEventArgs(Canvas, PosLabel.ClientRectangle))
            Assert.Contains(Enumerable.Range(0, Shot.Width * Shot.Height), Function(P) Shot.GetPixel(P Mod Shot.Width, P \ Shot.Width).GetBrightness < 0.5)
        End Using
    End Sub

    ''' <summary>Deleting the middle one of three tied soprano notes (a fourth ends the bar) takes away the tie into it too.</summary>
    <Fact>
    Public Sub DeletingATiedNoteTakesBothItsTies()
        EnterNotes(4)
        Dim First As Integer
        For Area As Integer = 1 To 4
            Mouse(MouseButtons.Left, Area)
            cNote.Voice(CurNoteIndex) = 4
            If Area = 1 Then First = CurNoteIndex
        Next
        For Area As Integer = 1 To 2
            Mouse(MouseButtons.Left, Area)
            TestApp.Base.TieToolStripButton.PerformClick()
        Next
        Dim Into As Integer = cNote.TieIndex(First)
        Assert.True(Into > 0 And cNote.TieIndex(CurNoteIndex) > 0)
        TestApp.Base.DeleteNoteToolStripMenuItem.PerformClick()
        Assert.False(Tie.Enabled(Into))
        Assert.Equal(0, cNote.TieIndex(First))
    End Sub
End Class
