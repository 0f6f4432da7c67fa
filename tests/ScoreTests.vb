<Collection("Module1")>
Public Class ScoreTests

    ''' <summary>
    ''' Sets Score to Bars bars of 4/4, one area per beat, C major.
    ''' </summary>
    Private Sub NewScore(ByVal Bars As Integer)
        With Score
            .Bars = Bars
            .TimeSignature_Upper = 4
            .TimeSignature_Lower = 4
            .Resolution = 1
            .AreaCount = Bars * 4
            ReDim .Tonality(.AreaCount)
            ReDim .IsMinor(.AreaCount)
            ReDim .IsBase(.AreaCount)
        End With
    End Sub

    <Fact>
    Public Sub EachAreaGetsItsWiredControlsAndASecondCallReplacesThem()
        NewScore(0)
        Score_Initialize(fMain.picScore, True)
        Assert.Equal(0, collblPos.Count)

        NewScore(5)
        Dim Saved As New ChordLabelPropaty With {.Area = 3, .Enabled = False, .Locked = -1}
        colChordLabelTemp.Add(Saved, "3")
        Score_Initialize(fMain.picScore, False)
        Assert.True(CType(colChordLabel(3), ChordLabel).Locked And Not CType(colChordLabel(3), ChordLabel).EnabledChordBox)
        colChordLabelTemp.Clear()
        Score_Initialize(fMain.picScore, False)

        Assert.Equal(20, fMain.picScore.Controls.OfType(Of ChordLabel).Count)
        Assert.Equal(20, collblPos.Count)
        For Area As Integer = 1 To 20
            Dim Label As ChordLabel = colChordLabel(Area)
            Assert.Equal(Area, Label.Index)
            Assert.Equal(Area, CType(colChordBox(Area), ChordBox).Index)
            Dim PosLabel As Label = collblPos(Area)
            Assert.InRange(NotesPositionXA(Area), PosLabel.Left + PosLabel.Width / 2 - 1, PosLabel.Left + PosLabel.Width / 2 + 1)
            ' Inside its bar, unless the bar opens a system, where the previous line lies further right.
            Dim Bar As Integer = (Area - 1) \ 4 + 1
            If Bar > 1 And ArrayVirticalLine(Bar - 1, 1) < ArrayVirticalLine(Bar, 1) Then
                Assert.InRange(NotesPositionXA(Area), ArrayVirticalLine(Bar - 1, 1), ArrayVirticalLine(Bar, 1))
            End If
            Assert.Equal(CInt(GetSteps(ArrayVirticalLine(Bar, 2))), GetSteps(PosLabel.Top + 64))
        Next

        ' A click on a chord label reaches frmMain.ChordLabel_Click, which fills that area's box.
        IsLicense = True
        fControl.nudChordAssistant.Value = 0
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(colChordLabel(1), {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
        Assert.NotEqual(0, CType(colChordBox(1), ChordBox).Items.Count)
        ' On the sample, a chord chosen there names the label, and the blank entry clears the name.
        TestApp.OpenSample()
        Dim Box As ChordBox = colChordBox(1), First As ChordLabel = colChordLabel(1)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(First, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
        Box.SelectedIndex = 1 : fMain.ChordBox_DropDownClosed(Box, EventArgs.Empty)
        Assert.NotEqual("", First.Text)
        Box.SelectedIndex = 0 : fMain.ChordBox_DropDownClosed(Box, EventArgs.Empty)
        Assert.Equal("", First.Text)
    End Sub

    <Fact>
    Public Sub BarsWrapToASecondSystemOnlyWhenTheyDoNotFit()
        NewScore(4)
        Score_Initialize(fMain.picScore, True)
        Assert.Equal(1, StepCount)

        NewScore(5)
        Score_Initialize(fMain.picScore, True)
        Assert.Equal(2, StepCount)
        Assert.Equal({0S, 2S, 3S}, BarsForStep)
        Assert.Equal(9, StepFirstArea(2))
        ' Both systems end on the same right edge, and bar 3 restarts at the left.
        Assert.Equal(StepWidth + LeftMargin, ArrayVirticalLine(2, 1))
        Assert.Equal(StepWidth + LeftMargin, ArrayVirticalLine(5, 1))
        Assert.True(NotesPositionXA(9) < NotesPositionXA(8))
    End Sub
End Class
