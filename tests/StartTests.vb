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
    End Sub
End Class
