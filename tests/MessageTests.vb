Imports System.Reflection
Imports System.Text.RegularExpressions

<Collection("Module1")>
Public Class MessageTests

    ''' <summary>
    ''' Opens the sample exercise and puts two corrections into colCorrect: consecutive fifths of
    ''' bass and soprano over areas 2-3 (enabled) and a forbidden progression at area 4 (disabled).
    ''' </summary>
    Private Sub SampleWithCorrections()
        TestApp.OpenSample()
        colCorrect.Clear()
        AddCorrect(2, 3, 8, 1, 4, True)
        AddCorrect(4, 4, 3, 0, 0, False)
        fMain.CorrectDisplay = 0
    End Sub

    Private Sub AddCorrect(ByVal Area1 As Integer, ByVal Area2 As Integer, ByVal Rule As Short,
                           ByVal Voice1 As Short, ByVal Voice2 As Short, ByVal Enabled As Boolean)
        MaxCorrectIndex += 1
        Dim Item As New Correct With {.Index = MaxCorrectIndex, .Area1 = Area1, .Area2 = Area2, .Rule = Rule,
                                      .Voice1 = Voice1, .Voice2 = Voice2, .Enabled = Enabled}
        colCorrect.Add(Item, CStr(Item.Index))
    End Sub

    ''' <summary>
    ''' The pane lists one line per enabled correction, with place, rule text and voices, and
    ''' CorrectCount (which grades a saved answer) counts the same items; a disabled one is left out.
    ''' </summary>
    <Fact>
    Public Sub ReMakeMessageListsEnabledCorrections()
        SampleWithCorrections()
        fMessage.ReMake_Message()
        Assert.Equal({"1小節 2拍: 連続5度です (バス・ソプラノ)"}, fMessage.lstMessage.Items.Cast(Of String)().ToArray())
        Assert.Equal(1, fMessage.CorrectCount)
        colCorrect.Clear()
    End Sub

    ''' <summary>
    ''' F9 on the score selects the next enabled correction and frames its areas; the next F9 finds
    ''' none left, and the frame and selection go.
    ''' </summary>
    <Fact>
    Public Sub F9FramesTheCorrectionOnTheScoreAndThenClearsIt()
        SampleWithCorrections()
        fMessage.ReMake_Message()
        Dim Frame As Rectangle = Note.Area_Rectangle(2, 3)
        Dim KeyDown As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)

        KeyDown.Invoke(fMain, {New KeyEventArgs(Keys.F9)})
        Assert.Equal(0, fMessage.lstMessage.SelectedIndex)
        Assert.Equal(clrlblUbPos.ToArgb, flagScore.GetPixel(Frame.X + 1, Frame.Y + Frame.Height \ 2).ToArgb)

        KeyDown.Invoke(fMain, {New KeyEventArgs(Keys.F9)})
        Assert.Equal(-1, fMessage.lstMessage.SelectedIndex)
        Assert.NotEqual(clrlblUbPos.ToArgb, flagScore.GetPixel(Frame.X + 1, Frame.Y + Frame.Height \ 2).ToArgb)
        colCorrect.Clear()
    End Sub

    ''' <summary>Every StringWord/StringDisplay index written as a literal in src has a text.</summary>
    <Fact>
    Public Sub EveryUsedTextIndexHasText()
        Dim Folder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(Folder.FullName, "src", "frmMessage.vb"))
            Folder = Folder.Parent
        Loop
        Dim Missing As New List(Of String)
        For Each FileName As String In Directory.GetFiles(Path.Combine(Folder.FullName, "src"), "*.vb")
            For Each Found As Match In Regex.Matches(File.ReadAllText(FileName), "(StringWord|StringDisplay)\((\d+)\)")
                Dim Index As Integer = CInt(Found.Groups(2).Value)
                Dim Text As String
                If Found.Groups(1).Value = "StringWord" Then
                    Text = fMessage.StringWord(Index)
                Else
                    Text = fMessage.StringDisplay(Index)
                End If
                If Text = "" Then Missing.Add(Found.Value)
            Next
        Next
        Assert.Empty(Missing)
    End Sub

    ''' <summary>A minor chord (number + 1000) has its major number's name; a non-chord has none.</summary>
    <Fact>
    Public Sub ChordNameOfMinorAndUnknownNumbers()
        Assert.Equal("V7", fMessage.ChordName(1031))
        Assert.Equal("", fMessage.ChordName(61))
    End Sub
End Class
