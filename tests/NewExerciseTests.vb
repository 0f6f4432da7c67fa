''' <summary>
''' File > New: the dialog's own OK builds the score it describes, and Cancel leaves the score alone.
''' </summary>
<Collection("Module1")>
Public Class NewExerciseTests

    ''' <summary>
    ''' Shows dlgNew as File > New does (Tag "New") and fills the size, metre and key.
    ''' </summary>
    Private Function ShowNew() As dlgNew
        Dim dlg As New dlgNew
        dlg.Tag = "New"
        dlg.Show()
        With dlg
            .nudBars.Value = 3
            .nudTimeUpper.Value = 3
            .cmbTimeLower.SelectedIndex = 1
            .nudResolution.Value = 1
            .rbtMinor.Checked = True
            .cmbTonality.SelectedIndex = 5
            .chkChangeKey.Checked = True
            .chkSample.Checked = True
        End With
        Return dlg
    End Function

    <Fact>
    Public Sub OkBuildsTheScoreAndSaveOpenKeepsIt()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "NewExerciseTest.hmn")
        ShowNew().OK_Button.PerformClick()

        ' 3 bars of 3/4 at resolution 1, E minor (one sharp), one chord label per area.
        Assert.Equal(9, Score.AreaCount)
        Assert.Equal(9, colChordLabel.Count)
        Assert.True(Score.IsMinor(9))
        Assert.Equal(1S, Score.Tonality(9))
        Assert.StartsWith("User_", Score.ID)

        Assert.Equal(path, fIO.ExercisesSave(path, False))
        Score = New ScorePreset
        ScorePlus.ChangeKey = False
        fIO.OpenFiles(path)

        Assert.Equal(3, Score.Bars)
        Assert.Equal(9, Score.AreaCount)
        Assert.Equal(1S, Score.Tonality(0))
        Assert.True(ScorePlus.ChangeKey)
        ' The Sample flag came back, so the exercise opens licensed in every edition.
        Assert.True(IsLicense)
    End Sub

    <Fact>
    Public Sub CancelLeavesTheScore()
        Dim before As ScorePreset = Score
        Dim dlg As dlgNew = ShowNew()

        dlg.Cancel_Button.PerformClick()

        Assert.Equal(DialogResult.Cancel, dlg.DialogResult)
        Assert.Equal(before.Bars, Score.Bars)
        Assert.Same(before.Tonality, Score.Tonality)
    End Sub

End Class
