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
End Class
