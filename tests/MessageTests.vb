Imports System.Text.RegularExpressions

Public Class MessageTests
    ''' <summary>
    ''' The pane lists one line per enabled correction, with place, rule text and voices, and
    ''' CorrectCount (the grade of a saved answer) counts the same items; a disabled one is left out.
    ''' </summary>
    <Fact>
    Public Sub ReMakeMessageListsEnabledCorrections()
        colChordLabel.Clear()
        colCorrect.Clear()
        colChordLabel.Add(New ChordLabel(1, 1, 1, 1, 0, 10))
        colChordLabel.Add(New ChordLabel(2, 2, 1, 1, 0, 10))
        AddCorrect(1, 2, 8, 1, 4, True)
        AddCorrect(2, 2, 3, 0, 0, False)

        fMessage.ReMake_Message()

        Assert.Equal(New String() {"1小節 1拍: 連続5度です (バス・ソプラノ)"},
                     fMessage.lstMessage.Items.Cast(Of String)().ToArray())
        Assert.Equal(1, fMessage.CorrectCount)
        colCorrect.Clear()
        colChordLabel.Clear()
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

    Private Sub AddCorrect(ByVal Area1 As Integer, ByVal Area2 As Integer, ByVal Rule As Short,
                           ByVal Voice1 As Short, ByVal Voice2 As Short, ByVal Enabled As Boolean)
        Dim Item As New Correct
        MaxCorrectIndex += 1
        With Item
            .Index = MaxCorrectIndex
            .Area1 = Area1
            .Area2 = Area2
            .Rule = Rule
            .Voice1 = Voice1
            .Voice2 = Voice2
            .Enabled = Enabled
        End With
        colCorrect.Add(Item, CStr(Item.Index))
    End Sub
End Class
