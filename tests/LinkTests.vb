<Collection("Module1")>
Public Class LinkTests

    ''' <summary>
    ''' Points the variable Name at a script that writes its argument to a file, clicks Item and
    ''' returns what the script was handed, with the count of message boxes that appeared.
    ''' </summary>
    Private Function Handed(ByVal Name As String, ByVal Item As ToolStripMenuItem, ByRef Boxes As Integer) As String
        Dim Log As String = Path.Combine(Path.GetTempPath(), "dth-" & Name & "-" & Process.GetCurrentProcess().Id & ".txt")
        File.Delete(Log)
        File.WriteAllText(Log & ".sh", "#!/bin/sh" & vbLf & "echo ""$1"" > """ & Log & """" & vbLf)
        Process.Start("chmod", "+x """ & Log & ".sh""").WaitForExit()
        Environment.SetEnvironmentVariable(Name, Log & ".sh")
        Boxes = TestApp.Dialogs.Count
        Item.PerformClick()
        For Attempt As Integer = 1 To 50
            If File.Exists(Log) Then Exit For
            TestApp.Pump(100)
        Next
        Boxes = TestApp.Dialogs.Count - Boxes
        Return If(File.Exists(Log), File.ReadAllText(Log).Trim(), "")
    End Function

    ''' <summary>Help > 目次 hands the viewer the help file that the build ships beside the exe.</summary>
    <Fact>
    Public Sub HelpContentsHandsTheViewerTheShippedHelpFile()
        Dim Boxes As Integer
        Dim HelpFile As String = Handed("MONO_HELP_VIEWER", TestApp.Base.ContentsCToolStripMenuItem, Boxes)
        Assert.Equal("dth2_help.chm", HelpFile)
        Assert.True(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, HelpFile)))
        Assert.Equal(0, Boxes)
    End Sub

    ''' <summary>Help > 和声サイト hands its address to the desktop's opener, which opens $BROWSER.</summary>
    <Fact>
    Public Sub HarmonySiteOpensInTheDesktopsBrowser()
        Dim Boxes As Integer
        Assert.Equal("http://www.music-lessons.example/wasei/wasei.html", Handed("BROWSER", TestApp.Base.HarmonySiteHToolStripMenuItem, Boxes))
        Assert.Equal(0, Boxes)
    End Sub
End Class
