Imports DeskTopHarmony2._00

<Collection("Module1")>
Public Class StartTests
    <Fact>
    Public Sub StartBuildsMainWindowWithPanesAndMenuTexts()
        Dim b = TestApp.Base
        ' Every pane is embedded in its splitter panel.
        Assert.Same(b.SplitContainer2.Panel2, fMessage.Parent)
        Assert.True(fMain.Visible And fChord.Visible And fIO.Visible And fControl.Visible And fIndicator.Visible)
        ' The menus take their texts from frmMessage.
        Assert.NotEqual("", b.ToolStripMenuItemExit.Text)
        Assert.Equal(fMessage.StringWord(228), b.ToolStripMenuItemExit.Text)
    End Sub

    <Fact>
    Public Sub DefaultFolderPanelListsTheShippedSample()
        ' The default edition's work folder at first start, filled from the shipped Exercises.
        fIO.Build_Panel(DocFolderPath & "\Exercises")
        Assert.Contains(colIOPanel.Cast(Of Panel)(), Function(p) CStr(p.Tag).EndsWith("Sample1.hmn"))

        ' With unsaved edits, a double-click on the sample asks first, and No keeps the score.
        Dim Path As String = TestApp.OpenSample()
        SetEdit(True)
        TestApp.Dialogs.Clear()
        TestApp.NextAnswer = DialogResult.No
        Dim Name As Label = colIOPanel.Cast(Of Panel)().First(Function(p) CStr(p.Tag).EndsWith("Sample1.hmn")).Controls.OfType(Of Label)().First()
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Name, {EventArgs.Empty})
        SetEdit(False)
        Assert.Equal({fMessage.StringWord(320)}, TestApp.Dialogs)
        Assert.Equal(Path, Score.FilePath)

        ' A file whose header cannot be read is left out, with no error box, and the rest are listed.
        Dim Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "dth-panel")).FullName
        IO.File.WriteAllBytes(IO.Path.Combine(Folder, "Broken.hmn"), {1, 2, 3})
        IO.File.Copy(Path, IO.Path.Combine(Folder, "Sample1.hmn"), True)
        fIO.Build_Panel(Folder)
        Assert.Empty(TestApp.Dialogs.Skip(1))
        Assert.Single(colIOPanel)
    End Sub
End Class
