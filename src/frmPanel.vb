''' <summary>
''' Pops up a small menu of actions for the note at CurNoteIndex and applies the chosen one to the
''' score. The Load handler picks the actions from the note's voice, accidentals and tie state. It
''' builds one stacked label per action, whose Tag names that action, and all labels share the hover
''' and click handlers of the fixed close label. A click runs the action named by the Tag, clears
''' IsfPanel, closes the form and gives focus back to the main window. Voice is read at load and
''' used again at click.
''' </summary>
Public Class frmPanel
    ''' <summary>
    ''' Voice of the current note as read at load: zero or negative selects the voice-choice menu,
    ''' and the click handler uses its absolute value.
    ''' </summary>
    Private Voice As Short
    Private cIndex As Integer
    Private c2Index As Integer
    Dim fNote As New Font("mfont3", 42)

    ''' <summary>
    ''' Every label, built or fixed, routes here and the Tag set at load picks the action; a "Close"
    ''' tag matches no case, so only the closing steps run.
    ''' </summary>
    Private Sub lblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.Click
        Dim tIndex, rIndex As Integer
        Dim noteName As String
        Dim j As Integer
        Dim mNote As New PictureBox

        tIndex = CurNoteIndex
        noteName = cNote.NotesName(tIndex)

        j = cNote(tIndex)
        mNote = fMain.picScore
        Voice = Math.Abs(Voice)

        With cNote
            Select Case sender.Tag
                Case "Combine"
                    ' Looks for a note to tie with in direction 0, then direction 1, and the first
                    ' positive index wins.
                    cIndex = Combine_Note(tIndex, 0)
                    c2Index = Combine_Note(tIndex, 1)

                    If cIndex > 0 Then
                        Tie.Load((tIndex), cIndex, (mNote))
                    ElseIf c2Index > 0 Then
                        Tie.Load((tIndex), c2Index, (mNote))
                    End If
                Case "Divide"
                    Tie.Delete((.TieIndex(tIndex)), (mNote))
                Case "Delete"
                    Note.Delete((tIndex), (mNote))
                Case "2"
                    ' Turns the absolute voice into a pair of voice numbers: voice 1 gives 2 for
                    ' "2" and 1 for "1", and voice 2 gives 4 and 3.
                    Note.FixVoice((Voice * 2), (tIndex), True)
                Case "1"
                    Note.FixVoice((Voice * 2 - 1), (tIndex), True)
                Case "#"
                    ' HalfNote with +1 gives the raised note for j and HalfInterval applies it;
                    ' "b" does the same with -1.
                    cSharpFlat.HalfInterval((cSharpFlat.HalfNote((tIndex), 1, j)), (tIndex), 1)
                Case "b"
                    cSharpFlat.HalfInterval((cSharpFlat.HalfNote((tIndex), -1, j)), (tIndex), -1)
            End Select
        End With
        ' Cleared before closing so the rest of the program sees the panel as gone.
        IsfPanel = False
        Me.Close()
        fMain.Select()
    End Sub

    Private Sub lblClose_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.MouseEnter
        sender.Cursor = Cursors.Hand
        sender.BackColor = Color.Aquamarine
    End Sub

    Private Sub lblClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.MouseLeave
        sender.Cursor = Cursors.Default
        sender.BackColor = Color.Transparent
    End Sub

    Private Sub frmPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, j, k As Integer
        Dim mainLabel As Label
        Dim lbl As String()
        Dim lblWord As String()
        Dim tmpLabel As Label
        Dim tIndex As Integer
        Dim note As String

        ReDim lbl(4)
        ReDim lblWord(4)
        tIndex = CurNoteIndex

        ' Index 0 is the close label and index 1 the delete label; both always exist, so i starts
        ' at 1.
        lbl(1) = fMessage.StringWord(102)
        lbl(0) = fMessage.StringWord(103)

        lblWord(0) = "Close"
        lblWord(1) = "Delete"
        i = 1
        Voice = cNote.Voice(tIndex)
        j = cNote(tIndex)
        With cNote
            If Voice > 0 Then
                ' A flat or sharp action is offered only when HalfNote returns a non-empty string
                ' in that direction.
                note = cSharpFlat.HalfNote((tIndex), -1, j)
                If note <> "" Then
                    i += 1
                    lbl(i) = "b"
                    lblWord(i) = "b"
                End If
                note = cSharpFlat.HalfNote((tIndex), 1, j)
                If note <> "" Then
                    i += 1
                    lbl(i) = "#"
                    lblWord(i) = "#"
                End If
                ' Combine takes priority, and Divide is offered only when nothing can be tied but
                ' the note already carries a tie.
                If Combine_Note((tIndex), 0) > 0 Or Combine_Note((tIndex), 1) > 0 Then
                    i += 1
                    lbl(i) = fMessage.StringWord(108)
                    lblWord(i) = "Combine"
                ElseIf .TieIndex(tIndex) > 0 Then
                    i += 1
                    lbl(i) = fMessage.StringWord(109)
                    lblWord(i) = "Divide"
                End If
            Else
                ' A non-positive voice replaces sharps and ties with two voice choices at slots 2
                ' and 3, worded by whether the voice is 1 or 2.
                i += 2
                lblWord(2) = "1"
                lblWord(3) = "2"
                If Math.Abs(Voice) = 1 Then
                    lbl(3) = fMessage.StringWord(105)
                    lbl(2) = fMessage.StringWord(104)
                ElseIf Math.Abs(Voice) = 2 Then
                    lbl(3) = fMessage.StringWord(107)
                    lbl(2) = fMessage.StringWord(106)
                End If
            End If
        End With

        'create label
        For k = 1 To i
            tmpLabel = New Label
            With tmpLabel
                .Parent = Me
                .Height = lblClose.Height
                .Width = lblClose.Width
                .Left = 10
                ' Stacks the labels upward above the close label, 20 units apart: with i = 3,
                ' labels k = 1, 2 and 3 sit at tops 42, 22 and 2.
                .Top = 2 + 20 * i - 20 * k
                .TextAlign = ContentAlignment.MiddleCenter
                .BorderStyle = BorderStyle.FixedSingle
                .Text = lbl(k)
                .Tag = lblWord(k)

            End With
            AddHandler tmpLabel.MouseLeave, AddressOf lblClose_MouseLeave
            ' Highlighting is tied to MouseHover here, so built labels light up after a short
            ' pause rather than on entry.
            AddHandler tmpLabel.MouseHover, AddressOf lblClose_MouseEnter
            AddHandler tmpLabel.MouseClick, AddressOf lblClose_Click
            tmpLabel = Nothing
        Next

        'last close label
        mainLabel = lblClose
        With mainLabel
            .Text = lbl(0)
            .Tag = lblWord(0)
            ' With i = 3 the close label sits at 62 and the form height becomes 84.
            .Top = 2 + 20 * i
        End With

        Me.Height = mainLabel.Top + 22
        mainLabel = Nothing
        ' Set so other code can tell the panel is open; the click handler clears it.
        IsfPanel = True
    End Sub

    ''' <summary>
    ''' Dismisses the panel when focus moves away, without running any action.
    ''' </summary>
    Private Sub frmPanel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        ' Under Mono, Close's disposal sends LostFocus again.
        If Not Disposing Then Me.Close()
    End Sub

End Class
