Imports System.Reflection

''' <summary>
''' The file jobs (frmIO): Open, Save As and Delete an answer, each leaving the window in a state
''' the next job can work from.
''' </summary>
<Collection("Module1")>
Public Class FileTests

    ''' <summary>A file of another product is refused (325) and the score pane comes back.</summary>
    <Fact>
    Public Sub OpenRefusesAnotherProductsFileAndShowsTheScoreAgain()
        Dim Path As String = TestApp.OpenSample()
        Dim Other As String = IO.Path.Combine(IO.Path.GetTempPath(), "dth-other.hmn")
        Dim Bytes As Byte() = IO.File.ReadAllBytes(Path)
        Text.Encoding.ASCII.GetBytes("OtherHarmony__").CopyTo(Bytes, 2)
        IO.File.WriteAllBytes(Other, Bytes)
        TestApp.Dialogs.Clear()

        fIO.OpenFiles(Other)

        Assert.Equal({fMessage.StringWord(325)}, TestApp.Dialogs)
        Assert.True(fMain.Visible)
        Assert.Equal(fMessage.StringWord(502), TestApp.Base.lblMessage.Text)

        ' A file cut off in its last chord label fails to read (one error box), and the next open
        ' still reads its labels.
        Dim Chords As Byte() = {5, 0, 0, 0, 1, 0, 0, 0}
        Dim Cut As Integer = Enumerable.Range(0, Bytes.Length).First(Function(At) Bytes.Skip(At).Take(8).SequenceEqual(Chords))
        IO.File.WriteAllBytes(Other, IO.File.ReadAllBytes(Path).Take(Cut - 10).ToArray())
        TestApp.Dialogs.Clear()
        fIO.OpenFiles(Other)
        Assert.Single(TestApp.Dialogs)
        TestApp.Dialogs.Clear()
        fIO.OpenFiles(Path)
        Assert.Empty(TestApp.Dialogs)
    End Sub

    ''' <summary>Save As names the new file in the status bar and the indicator.</summary>
    <Fact>
    Public Sub SaveAsShowsTheNewName()
        TestApp.OpenSample()
        Dim NewPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "dth-saveas.hmn")
        IO.File.Delete(NewPath)
        ' The save dialog is answered from the message loop it runs: the new name, then Save.
        Dim Answer As New Timer With {.Interval = 500}
        AddHandler Answer.Tick, Sub()
                                    Answer.Stop()
                                    Dim Part = Function(Name As String) GetType(FileDialog).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fIO.SaveFileDialog1)
                                    CType(Part("fileNameComboBox"), ComboBox).Text = NewPath
                                    CType(Part("openSaveButton"), Button).PerformClick()
                                End Sub
        Answer.Start()

        Assert.Equal(NewPath, fIO.SaveAsFiles())

        Assert.Equal("dth-saveas.hmn", TestApp.Base.lblTitle.Text)
        Assert.Equal(NewPath, fIndicator.lblFilePath.Text)

        ' With File > New's edit commands shown, Save writes the file in place with no error box.
        TestApp.Base.EditNewToolStripButtons(True)
        TestApp.Dialogs.Clear()
        fIO.Replace_Files()
        TestApp.Base.EditNewToolStripButtons(False)
        Assert.Empty(TestApp.Dialogs)
        Assert.True(TestApp.Base.ReplaceRToolStripMenuItem.Enabled)
    End Sub

    ''' <summary>After an answer is deleted (OK), key input finds no areas instead of ending the program.</summary>
    <Fact>
    Public Sub KeyInputAfterDeletingAnAnswer()
        Dim Path As String = TestApp.OpenSample()
        ' File > New (an earlier test) leaves its edit commands shown, and with them Add saves
        ' the exercise itself instead of an answer.
        TestApp.Base.EditNewToolStripButtons(False)
        Dim Answer As String = fIO.ExercisesSave(Path, True)
        TestApp.NextAnswer = DialogResult.OK

        fIO.Delete_Files()
        Assert.False(IO.File.Exists(Answer))
        TestApp.Base.KeyboardKToolStripMenuItem.PerformClick()

        Assert.False(fIndicator.lblVoice.Visible)
    End Sub
End Class
