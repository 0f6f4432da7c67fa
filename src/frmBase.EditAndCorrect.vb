' Handles the main form's editing, freeze, correction, rest, monitor, startup and layout commands,
' mostly by passing work to the helper forms and objects fIO, fChord, fMessage, Note and cCorrect.
' The Tag of FreezeToolStripBtn holds the freeze state: "Freeze" means the next click locks the
' score, and any other value means it unlocks. Score.UnLock follows that state, and the
' edit-dialog handler reads it to refuse edits while the score is frozen. The note and rest
' commands act only on the note at CurNoteIndex, and only when that index is above zero. Matching
' menu items and toolbar buttons share one handler, so each pair has its checked state or image
' set together.
Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' FinishKeyPress(True) runs before any locking so that keyboard entry is closed first. The
    ''' cursor is set back to the default on both the early-exit path and the normal end.
    ''' </summary>
    Private Sub FreezeToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreezToolStripMenuItem.Click, FreezeToolStripBtn.Click
        Me.Cursor = Cursors.WaitCursor
        FinishKeyPress(True)

        Select Case Me.FreezeToolStripBtn.Tag
            Case "Freeze"
                ' Checks every note before any note is locked, so one enabled note with voice 0
                ' and a pitch above zero stops the freeze with nothing changed. Each note's
                ' properties are read with its own collection index i.
                For i As Integer = 1 To colNotes.Count

                    With CType(colNotes(i), clsNotes)
                        If .Enabled(i) And .Voice(i) = 0 And .PitchNumber(i) > 0 Then
                            MessageBox.Show(fMessage.StringWord(477), fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End With
                Next

                For i As Integer = 1 To colNotes.Count
                    With CType(colNotes(i), clsNotes)
                        .Locked(i) = True
                    End With
                Next

                ' A chord label that already has a chord index is just locked. A label without one
                ' is greyed out and locked only when its area has four pitched notes, has no
                ' notes, or has a non-zero rest count. VB's non-short-circuit Or evaluates all
                ' three CurrentArea calls, and a non-zero RestCount counts as True.
                For Each item As ChordLabel In colChordLabel
                    With item
                        If .ChordIndex > 0 Then
                            .Locked = True
                        Else
                            If CurrentArea(.Area, "PitchNoteCount") = 4 Or _
                                CurrentArea(.Area, "NoteCount") = 0 Or _
                                CurrentArea(.Area, "RestCount") Then
                                .BackColor = clrChordDisable
                                .EnabledChordBox = False
                                .Locked = True
                            End If
                        End If
                    End With
                Next

                With Me.FreezeToolStripBtn
                    .Image = My.Resources.btnFreeze
                    .ToolTipText = fMessage.StringWord(113)
                    .Tag = "UnFreeze"
                End With

                With Me.FreezToolStripMenuItem
                    .Checked = True
                End With
                ' Clearing UnLock makes the edit-dialog handler refuse to open until the score is
                ' unfrozen.
                Score.UnLock = False
            ' Unfreezing unlocks every note and chord label and re-enables each chord box. Label
            ' colour is reset only where HalfCadence is False, so half-cadence labels keep their
            ' colour.
            Case Else
                For i As Integer = 1 To colNotes.Count

                    With CType(colNotes(i), clsNotes)
                        .Locked(i) = False
                    End With
                Next

                For Each item As ChordLabel In colChordLabel
                    With item
                        .Locked = False

                        If .HalfCadence = False Then .BackColor = clrChordDefault
                        .EnabledChordBox = True

                    End With
                Next

                With Me.FreezeToolStripBtn
                    .Image = My.Resources.Freeze_1210
                    .ToolTipText = fMessage.StringWord(112)
                    .Tag = "Freeze"
                End With

                With Me.FreezToolStripMenuItem
                    .Checked = False
                End With
                Score.UnLock = True
        End Select

        SetEdit(True)

        Me.Cursor = Cursors.Default
        fMain.Select()

    End Sub
    Private Sub EditToolStripBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitEditToolStripMenuItem.Click
        ' The licence limits are checked before the freeze state. Without a licence, a score with
        ' more than 4 bars, a lower time-signature number other than 2, an upper number above 2,
        ' or a first tonality other than none is refused. A licensed user passes the first check
        ' whatever the score's shape.
        If (Score.Bars > 4 Or _
                Score.TimeSignature_Lower <> 2 Or _
                Score.TimeSignature_Upper > 2 Or _
                Score.Tonality(0) <> eTonality.none) And Not IsLicense Then
            MessageBox.Show(fMessage.StringWord(473), fMessage.StringDisplay(68), MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Not Score.UnLock Then
            MessageBox.Show(fMessage.StringWord(476), fMessage.StringDisplay(68), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' The dlgNew dialog is tagged "Edit", and it is shown modally, so focus returns to
            ' fMain only after it closes.
            Dim dlg As New dlgNew
            With dlg
                .Tag = "Edit"
                .ShowDialog()
                fMain.Select()
            End With
        End If
    End Sub
    Private Sub CompleteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompleteToolStripBtn.Click, CompleteToolStripMenuItem.Click
        ' The saved file is reopened only when SaveAsFiles returns a non-empty path.
        Dim str As String = fIO.SaveAsFiles()

        If str <> "" Then fIO.OpenFiles(str)

    End Sub
    ''' <summary>
    ''' Visible = True shows the edit-mode controls and disables printing. It also disables Add and
    ''' enables Replace. Visible = False hides those controls and re-enables printing, but leaves
    ''' Add and Replace as they were.
    ''' </summary>
    Public Sub EditNewToolStripButtons(ByVal Visible As Boolean)
        If Visible Then
            Me.FreezeToolStripBtn.Visible = True
            Me.CompleteToolStripBtn.Visible = True

            Me.AddAToolStripMenuItem.Enabled = False
            Me.ReplaceRToolStripMenuItem.Enabled = True

            Me.ToolStripButtonPrint.Enabled = False
            Me.ToolStripMenuItemPrint.Enabled = False

            Me.EditNewToolStripSeparator.Visible = True
            Me.FreezToolStripMenuItem.Visible = True
            Me.InitEditToolStripMenuItem.Visible = True
            Me.CompleteToolStripMenuItem.Visible = True
            Me.NewToolStripSeparator.Visible = True
        Else
            Me.FreezeToolStripBtn.Visible = False
            Me.CompleteToolStripBtn.Visible = False


            Me.ToolStripButtonPrint.Enabled = True
            Me.ToolStripMenuItemPrint.Enabled = True

            Me.EditNewToolStripSeparator.Visible = False
            Me.FreezToolStripMenuItem.Visible = False
            Me.InitEditToolStripMenuItem.Visible = False
            Me.CompleteToolStripMenuItem.Visible = False
            Me.NewToolStripSeparator.Visible = False

        End If

    End Sub
    Private Sub KeyboardKToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyboardKToolStripMenuItem.Click, KeyStartToolStripButton.Click
        ' Nothing happens when the score has no areas. Checked is read late-bound from the sender,
        ' so both wired controls must expose Checked. Turning on sets both controls to checked
        ' before voice selection, and turning off goes through FinishKeyPress(True).
        If Score.AreaCount > 0 Then
            If sender.Checked Then
                Me.KeyboardKToolStripMenuItem.Checked = True
                Me.KeyStartToolStripButton.Checked = True
                Voice_Select()
                fMain.Select()
            Else
                FinishKeyPress(True)
            End If
        End If

    End Sub
    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        fIO.Replace_Files()

    End Sub
    Public Sub ButtonCorrect() Handles CorrectAllMenuItem.Click, ToolStripbtnCorrect.Click
        ' Without a licence the only result is a message, and no message appears when Score.ID is
        ' "LAYLA". With a licence, correction runs only when the correction setting on fControl is
        ' above zero.
        If Score.Bars > 0 Then
            With fMessage
                If IsLicense Then
                    If fControl.nudCorrection.Value > 0 Then
                        Me.Cursor = Cursors.WaitCursor
                        Message(fMessage.StringWord(487), Color.Black, False)
                        cCorrect.Correct_All(True)
                        Me.Cursor = Cursors.Default
                    Else
                        MessageBox.Show(.StringWord(314), .StringWord(20), MessageBoxButtons.OK)
                    End If
                ElseIf Score.ID <> "LAYLA" Then
                    MessageBox.Show(.StringWord(338), .StringDisplay(20), MessageBoxButtons.OK)
                End If

            End With

        End If

    End Sub
    Private Sub FileDeleteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileDeleteMenuItem.Click
        fIO.Delete_Files()

    End Sub
    Private Sub SetExercisesFolderMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetExercisesFolderMenuItem.Click
        fIO.Set_ExercisesFolder()

    End Sub
    Private Sub RefreshFolderMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshFolderMenuItem.Click
        fIO.Reflesh_ExercisesFolder()

    End Sub
    Private Sub PlayChordMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayChordMenuItem.Click
        fChord.OnePlay()
    End Sub

    Private Sub SopranoSToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SopranoMenuItem.Click
        fChord.ViewSoprano()

    End Sub
    Private Sub AltoAToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltoMenuItem.Click

        fChord.ViewAlto()

    End Sub
    Private Sub TenorTToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenorMenuItem.Click
        fChord.ViewTenor()

    End Sub
    Private Sub BassBToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BassMenuItem.Click

        fChord.ViewBass()

    End Sub
    ''' <summary>
    ''' Keeps the monitor button's image and the checked state of both the button and the menu item
    ''' in step with one value.
    ''' </summary>
    Private Sub Monitor_Click(ByVal Value As Boolean)
        If Value Then
            Me.MonitorToolStripButton.Image = My.Resources.SoundOn
        Else
            Me.MonitorToolStripButton.Image = My.Resources.SoundOff
        End If
        Me.MonitorToolStripButton.Checked = Value
        Me.MonitorMToolStripMenuItem.Checked = Value
    End Sub
    Private Sub SoundToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonitorToolStripButton.Click, MonitorMToolStripMenuItem.Click
        ' The sender's late-bound Checked state becomes the stored monitor setting, which then
        ' drives both controls.
        UserPlus.MonitorOn = sender.Checked
        Monitor_Click(UserPlus.MonitorOn)

    End Sub
    Private Sub KeepPitchToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeepPitchToolStripMenuItem.Click, KeepPitchToolStripButton.Click
        ' Only a current note with both a voice and a pitch above zero is passed to HalfInterval.
        ' cNote(CurNoteIndex), the collection's default indexed value, is passed to HalfNote
        ' together with the index.
        If CurNoteIndex > 0 Then
            With cNote
                If .Voice(CurNoteIndex) > 0 And _
                        .PitchNumber(CurNoteIndex) > 0 Then
                    cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurNoteIndex, 0, cNote(CurNoteIndex)), CurNoteIndex, 0)
                End If
            End With

        End If
    End Sub
    Private Sub ButtonCorrect(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub RestCopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestCopyRToolStripMenuItem.Click
        If CurNoteIndex > 0 Then
            With cNote
                ' Works only on a rest. The default indexed value cNote(CurNoteIndex) is kept as
                ' the area number for the lookup and the redraw.
                If .PitchNumber(CurNoteIndex) = 0 Then
                    Dim Area_Renamed As Integer = cNote(CurNoteIndex)
                    Dim dur As Single = .Duration(CurNoteIndex)
                    Dim Voice As Short
                    Dim RestNumber As Integer
                    If .LinkValue(CurNoteIndex) > 0 Then

                        ' Picks the partner voice in the same area. For example, voice 1 gives
                        ' Abs((0 - 1) * 2) + 1 = 3, and voice 4 gives Abs((1 - 1) * 2) + 1 = 1, so
                        ' voices 1 and 2 map to 3 while voices 3, 4 and 5 map to 1. A linked rest
                        ' is left as it is, and only the partner rest is changed.
                        Voice = System.Math.Abs((.Voice(CurNoteIndex) \ 3 - 1) * 2) + 1
                        RestNumber = CurrentAreaVoiceIndex(Area_Renamed, Voice)

                        ' A result above zero is used as the partner rest's index. Otherwise a
                        ' rest with the same duration is created for the partner voice, and it is
                        ' changed only if RestNew returns an index above zero.
                        If RestNumber > 0 Then
                            Note.RestToRest(RestNumber)
                        Else
                            RestNumber = Note.RestNew(Area_Renamed, Voice, dur)
                            If RestNumber > 0 Then Note.RestToRest(RestNumber)
                        End If

                    Else
                        ' An unlinked rest is changed first, and then its partner voice is handled
                        ' in the same way as in the linked case.
                        Note.RestToRest(CurNoteIndex)
                        Voice = System.Math.Abs((.Voice(CurNoteIndex) \ 3 - 1) * 2) + 1
                        RestNumber = CurrentAreaVoiceIndex(Area_Renamed, Voice)

                        If RestNumber > 0 Then
                            Note.RestToRest(RestNumber)
                        Else
                            RestNumber = Note.RestNew(Area_Renamed, Voice, dur)
                            If RestNumber > 0 Then Note.RestToRest(RestNumber)
                        End If

                    End If

                    ' The area is redrawn once, after both the current rest and its partner have
                    ' been handled.
                    fMain.Area_ReDraw(Area_Renamed)
                End If
            End With
          
        End If

    End Sub
    Private Sub ChangeToRestCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeToRestCToolStripMenuItem.Click
        If CurNoteIndex > 0 Then
            If cNote.PitchNumber(CurNoteIndex) > 0 Then
                Note.ChangeToRest(CurNoteIndex)
            End If
        End If
    End Sub
    Private Sub RestChangeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestChangeToolStripMenuItem.Click
        If CurNoteIndex > 0 Then
            If cNote.PitchNumber(CurNoteIndex) = 0 Then
                Note.RestToRest(CurNoteIndex)
            End If
        End If
    End Sub
    Private Sub LocalKeyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocalKeyToolStripMenuItem.Click
        Dim dlg As New frmRegist
        With dlg
            .Tag = "Local"
            .ShowDialog()
        End With


    End Sub
    Private Sub TimerStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStart.Tick
        ' The timer is disabled first, so this startup work runs only once.
        TimerStart.Enabled = False
        VerCheck()
        ' By De Morgan's law this shows the start form unless both NoStartUp and NoHowToDisplay
        ' are set. Show(Me) opens it modeless, owned by the main form.
        If Not User.NoStartUp Or Not User.NoHowToDisplay Then
            Dim FromStart As New frmStart
            FromStart.Show(Me)
        End If
        If fIndicator.btnMore.Visible Then
            MessageBox.Show("It's developer mode.", "Caution", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub
    ''' <summary>
    ''' Runs on every Resize event, though it is named for ResizeEnd, and does nothing until
    ''' AppStarted is set. The guard reads SplitContainer1's width from before this resize, and it
    ''' also skips the layout while the window is minimized.
    ''' </summary>
    Private Sub frmBase_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If AppStarted Then

            If SplitContainer1.Width - fIndicator.Width - 15 > 0 And _
                    Me.WindowState <> FormWindowState.Minimized Then

                ' The split container fills the client area below ToolStrip1, with 2 pixels to
                ' spare.
                Me.SplitContainer1.Size = New Size(Me.ClientRectangle.Width, Me.ClientRectangle.Height - ToolStrip1.Height - 2)

                ' Panel1's minimum uses fIndicator.Width, while the splitter position uses
                ' IndicatorWidth. With a width of 1000 and both values at 250, the minimum and the
                ' distance are each 1000 - 250 - 15 = 735.
                SplitContainer1.Panel1MinSize = SplitContainer1.Width - fIndicator.Width - 15
                SplitContainer1.SplitterDistance = SplitContainer1.Width - IndicatorWidth - 15
                ' fIO is 10 pixels wider than IndicatorWidth and 20 pixels shorter than Panel2,
                ' and its pnlBase is inset by a further 8 by 18.
                fIO.Size = New Size(IndicatorWidth + 10, SplitContainer1.Panel2.Height - 20)
                fIO.pnlBase.Size = New Size(fIO.Width - 8, fIO.Height - 18)

                fMessage.Size = New Size(SplitContainer2.Panel2.Width, SplitContainer2.Panel2.Height - 23)

            End If
        End If
    End Sub

End Class
