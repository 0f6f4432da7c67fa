Imports System.Reflection

''' <summary>
''' The panes frmBase_Load embeds, used as the user reaches them in the started program: the
''' control bar, the indicator and the chord pane.
''' </summary>
<Collection("Module1")>
Public Class PaneTests

    ''' <summary>
    ''' Every control of the control bar lies in its client area; the instrument picked there and the
    ''' soloed soprano, alone, reach the MIDI device; a typed program is kept, and playing from the
    ''' trailing silence ends at once.
    ''' </summary>
    <Fact>
    Public Sub ControlBarPicksTheInstrumentAndPlaysTheSoloVoice()
        TestApp.OpenSample()
        Assert.All(fControl.Controls.Cast(Of Control)(), Sub(c) Assert.InRange(c.Bottom, 0, fControl.ClientSize.Height))
        ' A soprano C5 over the first bass note.
        Dim Soprano As Integer = Note.Load("Q", 1)
        cNote.PitchNumber(Soprano) = 72 : cNote.Voice(Soprano) = 4 : cNote.Duration(Soprano) = 0.25
        Dim Log As String = If(Environment.GetEnvironmentVariable("WINMM_LOG"), "/tmp/winmm.log")
        Dim Start As Integer = IO.File.ReadAllText(Log).Length

        fControl.cmbInst.SelectedIndex = 2
        fControl.btnSolo4.PerformClick()
        fControl.Play_Music(1)
        TestApp.Pump(4000)
        fControl.btnSolo4.PerformClick()

        Dim Sent() As String = IO.File.ReadAllText(Log).Substring(Start).Split(ControlChars.Lf)
        Assert.Contains("C0 10 00", Sent)
        Assert.Equal({"90 48 64"}, Sent.Where(Function(Line) Line.StartsWith("90")))
        ' A program typed in another family stays as typed.
        fControl.nudProgramChange.Value = 25
        Assert.Equal(25, CInt(Score.Instruments))
        ' Play from the last area when areas 3 and 4 are silent, past the areas that sound.
        For Area As Integer = 3 To 4
            For Each Index As Integer In colAreaNotesIndex(Area)
                cNote.Voice(Index) = 0
            Next
        Next
        Dim Before As Color = collblPos(3).BackColor
        fControl.Play_Music(4)
        TestApp.Pump(1000)
        Assert.False(fIndicator.lblPlay.Visible)
        Assert.Equal(Before, collblPos(3).BackColor)
    End Sub

    <Fact>
    Public Sub IndicatorButtonOpensAndClosesTheDetails()
        Dim Path As String = TestApp.OpenSample()
        Assert.InRange(fIndicator.btnOpen.Bottom, 0, fIndicator.ClientSize.Height)

        fIndicator.btnOpen.PerformClick()
        TestApp.Pump(1000)
        Assert.InRange(fIndicator.lblFilePath.Bottom, 0, fIndicator.ClientSize.Height)
        Assert.Equal(Path, fIndicator.lblFilePath.Text)
        Assert.Equal("Sample 1", fIndicator.lblTitle.Text)

        fIndicator.btnOpen.PerformClick()
        TestApp.Pump(1000)
        Assert.NotInRange(fIndicator.lblFilePath.Bottom, 0, fIndicator.ClientSize.Height)
    End Sub

    ''' <summary>
    ''' A click on V in the chord tree: the pane is told of the button press, as the system tells
    ''' the parents of the clicked control, then the tree of the node. The root, drawn in
    ''' DeepSkyBlue, is still on the screen afterwards.
    ''' </summary>
    <Fact>
    Public Sub ChordTreeDrawsTheChordOnTheStaffAndItStays()
        TestApp.OpenSample()
        Dim V As TreeNode = fChord.tvwChord.Nodes(0).Nodes(0).Nodes(3)
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        GetType(Form).GetMethod("WndProc", Flags).Invoke(fChord, {Message.Create(fChord.Handle, &H210, New IntPtr(&H201), IntPtr.Zero)})
        GetType(TreeView).GetMethod("OnNodeMouseClick", Flags).Invoke(fChord.tvwChord, {New TreeNodeMouseClickEventArgs(V, MouseButtons.Left, 1, 0, 0)})
        TestApp.Pump(1000)

        ' The part of the staff picture the pane shows.
        Dim Area As Rectangle = fChord.RectangleToScreen(Rectangle.Intersect(fChord.ClientRectangle, fChord.picChord.Bounds))
        Dim Shot As New Bitmap(Area.Width, Area.Height)
        Graphics.FromImage(Shot).CopyFromScreen(Area.Location, Point.Empty, Area.Size)
        Assert.Contains(Color.DeepSkyBlue.ToArgb, Enumerable.Range(0, Area.Width * Area.Height).Select(Function(I) Shot.GetPixel(I Mod Area.Width, I \ Area.Width).ToArgb))
    End Sub
End Class
