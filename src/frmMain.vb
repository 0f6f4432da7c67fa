''' <summary>
''' Runs the score editing window: mouse and keyboard input on the score picture places, selects and
''' moves notes and rests, and each area has a chord label, a chord or key drop-down, and a position
''' label that show and check the harmony of that area. An edit flows from an event handler through
''' Note, cNote or cSharpFlat, then through Correct or CheckNotePitch, which recolour the area's
''' labels and may enable TimerCorrect; its tick runs cCorrect.Correct_Area. Shared state links the
''' handlers: CurNoteIndex, CurInsertArea, mClickIndex, and the collections colChordLabel, collblPos
''' and colAreaNotesIndex, all indexed by area number. Many handlers do nothing while
''' fIndicator.lblPlay is visible, and several require IsLicense.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' CurPosIndex is the area whose position label MouseMove has widened, or 0 when none is
    ''' widened. CorrectDisplay is the 1-based colCorrect position that F9 last displayed; it is
    ''' kept between key presses so each F9 moves on to the next enabled item.
    ''' </summary>
    Public CurPosIndex, CorrectDisplay As Integer
    ''' <summary>
    ''' Starts as a fresh Label. MouseMove repoints it at the hovered area's position label and
    ''' clears the old one's text before each repoint.
    ''' </summary>
    Dim CurPosLabel As New Label
    ''' <summary>
    ''' DownX is the X along which a drag runs: the clicked note's X, or the click X when there is
    ''' no note; MouseUp resets it to 0. CorrectArea is the area TimerCorrect_Tick passes to
    ''' cCorrect.Correct_Area, and it is set just before the timer is enabled.
    ''' </summary>
    Dim DownX, CorrectArea As Integer
    ''' <summary>
    ''' IsShift and IsCtrl mirror the modifier keys. frmMain_KeyDown sets them and frmMain_KeyUp
    ''' clears them. The click and move handlers read these flags because MouseEventArgs carries no
    ''' modifier state.
    ''' </summary>
    Dim IsShift, IsCtrl, IsAlt As Boolean
    Dim StartX, StartY As Integer
    ''' <summary>
    ''' Created on the first hover and reused afterwards, so entering and leaving chord labels does
    ''' not build a new Font each time.
    ''' </summary>
    Dim ChordFontLarge, ChordFontSmall As Font

    ''' <summary>
    ''' Scans colChordLabel backward for the nearest label in a lower area that is visible and whose
    ''' area has notes, then returns one of its fields chosen by Parm. Parm 0 gives the chord index
    ''' (the stored one, or cCorrect.CheckChord's result when none is stored), 1 the bar, 2 the area
    ''' and 3 the beat. It returns 0 when Area is 1 or less, when no label qualifies, or for any
    ''' other Parm. SelectChord calls it four times with the same Area to collect all four values.
    ''' </summary>
    Public Function PreChord(ByVal Area As Integer, ByVal Parm As Short) As Integer
        Dim ChordLabel As ChordLabel
        Dim Index As Integer
        If Area > 1 Then
            For Index = colChordLabel.Count To 1 Step -1
                ChordLabel = colChordLabel.Item(Index)
                With ChordLabel
                    ' Labels at or after Area are skipped, and because the loop runs backward the
                    ' first match is the closest earlier area.
                    If .Area < Area Then
                        If .Visible And CurrentArea(.Area, "NoteCount") > 0 Then
                            Select Case Parm
                                Case 0
                                    If .ChordIndex > 0 Then
                                        PreChord = .ChordIndex
                                    Else
                                        PreChord = cCorrect.CheckChord(0, .Area)
                                    End If
                                Case 1
                                    PreChord = .Bar
                                Case 2
                                    PreChord = .Area
                                Case 3
                                    PreChord = .Beat
                            End Select
                            Exit For
                        End If
                    End If
                End With
            Next
        End If
    End Function

    ''' <summary>
    ''' Fills the chord drop-down of one area. With nudChordAssistant at 0 it lists every chord
    ''' cChord has for the area. Above 0 it lists cCorrect's candidate chords. At level 2 and up a
    ''' candidate stays only if cCorrect.ChordSequence returns 0 for the step from the preceding
    ''' chord. At level 3 and up that candidate must also pass the step to the next enabled label's
    ''' chord. It then colours the label by whether its stored chord survived, and sets the label's
    ''' Tag to that chord's position in colBoxItem.
    ''' </summary>
    Private Sub SelectChord(ByVal Area As Integer, ByVal BoxIndex As Integer)
        Dim ChordIndex As Integer
        Dim CheckChord As Short
        Dim CurChordIndex, CurChordArea, CurChordBar, CurChordBeat As Integer
        Dim ChordBox As ChordBox = CType(colChordBox.Item(BoxIndex), ChordBox)
        Dim ChordLabel As ChordLabel = CType(colChordLabel.Item(BoxIndex), ChordLabel)
        Dim IsCurFound As Boolean = False
        ' BSS goes to every GetAreaChordCollection call below: 0 outside exercises, and inside
        ' exercises 1 for a base area and 4 for any other.
        Dim BSS As Short = If(Score.IsExercises, If(Score.IsBase(Area), 1, 4), 0)
        ChordBox.Items.Clear()
        With ChordLabel
            If fControl.nudChordAssistant.Value > 0 Then
                If .HalfCadence Then
                    ' IsMinor is Boolean, and CInt(True) is -1 in Visual Basic. So a minor area
                    ' gets 4 + 1000 = 1004 and a major area gets 4. HalfCadence builds its chord
                    ' from the same formula.
                    ChordIndex = 4 - 1000 * CInt(Score.IsMinor(Area))
                    ' A label marked as a half cadence offers only this one chord, passed to
                    ' Change_ChordBox for slots 0 and 1.
                    For X As Integer = 0 To 1
                        Change_ChordBox(ChordBox, ChordIndex, X)
                    Next
                    If ChordIndex = .ChordIndex Then
                        IsCurFound = True
                    End If
                Else
                    Dim AreaChordCollection As Collection = cCorrect.GetAreaChordCollection(Area, BSS)
                    If AreaChordCollection.Count > 0 Then
                        Dim PB As System.Windows.Forms.ToolStripProgressBar = frmBase.PrgBar
                        ' Maximum is the candidate count, while the loop below runs Count + 1
                        ' times because it also visits slot 0.
                        PB.Maximum = AreaChordCollection.Count
                        PB.Value = 0
                        PB.Visible = True
                        PB.Invalidate()
                        ' Slot 0 is visited with ChordIndex and CheckChord both still 0, so
                        ' Change_ChordBox receives index 0 for the first entry. Slots 1 to Count
                        ' read the 1-based Collection.
                        For AreaChordIndex As Integer = 0 To AreaChordCollection.Count
                            ' PreCheck is reset for each candidate. At assistant level 1 neither
                            ' filter runs, CheckChord stays 0, and every candidate is listed.
                            Dim PreCheck As Short = 0
                            If AreaChordIndex > 0 Then
                                Dim Chord As Chord
                                Chord = AreaChordCollection.Item(AreaChordIndex)
                                ChordIndex = Chord.Index
                                If fControl.nudChordAssistant.Value > 1 Then
                                    Dim PreChordIndex, PreBar, PreArea, PreBeat As Integer
                                    PreChordIndex = PreChord(Area, 0)
                                    PreBar = PreChord(Area, 1)
                                    PreArea = PreChord(Area, 2)
                                    PreBeat = PreChord(Area, 3)
                                    ' Only a ChordSequence result of 0 lets a chord through to
                                    ' Change_ChordBox. The arguments are ordered from-chord then
                                    ' to-chord, followed by their areas, bars and beats.
                                    If PreChordIndex > 0 Then
                                        PreCheck = cCorrect.ChordSequence(PreChordIndex, ChordIndex, PreArea, Area, PreBar, .Bar, PreBeat, .Beat)
                                    Else
                                        ' When the earlier area holds no stored chord, the
                                        ' candidate passes if any chord offered for that area
                                        ' leads to it with result 0. Worked: if the earlier area's
                                        ' chords give 2 and then 0, the loop stops at the second
                                        ' with PreCheck 0. If none gives 0, PreCheck keeps the
                                        ' last nonzero result.
                                        If Area > 1 Then
                                            Dim AreaChordCollectionPre As New Collection
                                            AreaChordCollectionPre = cCorrect.GetAreaChordCollection(PreArea, BSS)
                                            If AreaChordCollectionPre.Count > 0 Then
                                                For AreaChordIndexPre As Integer = 1 To AreaChordCollectionPre.Count
                                                    Dim ChordPre As Chord
                                                    Dim CurChordIndexPre As Integer
                                                    ChordPre = AreaChordCollectionPre.Item(AreaChordIndexPre)
                                                    CurChordIndexPre = ChordPre.Index
                                                    PreCheck = cCorrect.ChordSequence(CurChordIndexPre, ChordIndex, PreArea, Area, PreBar, .Bar, PreBeat, .Beat)
                                                    If PreCheck = 0 Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                                ' Only candidates that passed the backward check are tested
                                ' forward. A failed backward check becomes the result without
                                ' looking ahead.
                                If fControl.nudChordAssistant.Value > 2 Then
                                    If PreCheck = 0 Then
                                        Dim NextCheck As Short = 0
                                        ' Takes the chord, area, bar and beat of the first later
                                        ' label whose chord box is enabled, counting from BoxIndex
                                        ' + 1 up to Score.AreaCount in colChordLabel's area
                                        ' numbering.
                                        For BoxLabelIndex As Integer = BoxIndex + 1 To Score.AreaCount
                                            Dim CurChordLabel As ChordLabel = CType(colChordLabel.Item(BoxLabelIndex), ChordLabel)
                                            If CurChordLabel.EnabledChordBox Then
                                                CurChordIndex = CurChordLabel.ChordIndex
                                                CurChordArea = CurChordLabel.Area
                                                CurChordBar = CurChordLabel.Bar
                                                CurChordBeat = CurChordLabel.Beat
                                                Exit For
                                            End If
                                        Next
                                        ' If that later label holds a chord, the single step to it
                                        ' decides. Otherwise the candidate passes when any chord
                                        ' offered for the later area accepts it, mirroring the
                                        ' backward case.
                                        If CurChordIndex > 0 Then
                                            NextCheck = cCorrect.ChordSequence(ChordIndex, CurChordIndex, Area, CurChordArea, .Bar, CurChordBar, .Beat, CurChordBeat)
                                        Else
                                            Dim AreaChordCollection2 As New Collection
                                            AreaChordCollection2 = cCorrect.GetAreaChordCollection(CurChordArea, BSS)
                                            If AreaChordCollection2.Count > 0 Then
                                                For AreaChordIndex2 As Integer = 1 To AreaChordCollection2.Count
                                                    Dim Chord2 As Chord
                                                    Chord2 = AreaChordCollection2.Item(AreaChordIndex2)
                                                    CurChordIndex = Chord2.Index
                                                    NextCheck = cCorrect.ChordSequence(ChordIndex, CurChordIndex, Area, CurChordArea, .Bar, CurChordBar, .Beat, CurChordBeat)
                                                    If NextCheck = 0 Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                        CheckChord = NextCheck
                                    Else
                                        CheckChord = PreCheck
                                    End If
                                Else
                                    CheckChord = PreCheck
                                End If
                            End If
                            ' IsCurFound records whether the label's stored chord is among the
                            ' entries actually added.
                            If CheckChord = 0 Then
                                Change_ChordBox(ChordBox, ChordIndex, AreaChordIndex)
                                If ChordIndex = .ChordIndex Then
                                    IsCurFound = True
                                End If
                            End If
                            frmBase.PrgBar.Increment(AreaChordIndex)
                        Next
                        frmBase.PrgBar.Visible = False
                    End If
                End If
                ' Code 0 is green with no tooltip; code 3 is magenta with a warning tooltip. An
                ' empty label (ChordIndex 0) matches slot 0, whose index is 0, so it turns green
                ' whenever the candidate list is not empty.
                If IsCurFound Then
                    ChordColor(ChordLabel, 0)
                Else
                    ChordColor(ChordLabel, 3)
                End If
            Else
                ' With the assistant off, the full chord list is used with no filtering and no
                ' recolouring. Slot 0 again carries index 0, because ChordIndex is assigned only
                ' from ChordNumber 1 onward.
                Dim ChordIndexCount As Integer = cChord.ChordCount(Area)
                For ChordNumber As Integer = 0 To ChordIndexCount
                    If ChordNumber > 0 Then
                        ChordIndex = cChord.ChordIndex(ChordNumber, Area)
                    End If
                    Change_ChordBox(ChordBox, ChordIndex, ChordNumber)
                Next
            End If
            ' Tag becomes the 1-based position of the stored chord in colBoxItem, which
            ' ChordLabel_Click uses as the SelectedIndex to preselect. Tag is left unchanged when
            ' no entry matches.
            If .ChordIndex > 0 Then
                For X As Integer = 1 To colBoxItem.Count
                    If .ChordIndex = colBoxItem.Item(X) Then
                        .Tag = X
                        Exit For
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rechecks the area of note Index after an edit. When CheckNotePitch reports the area complete
    ''' and consistent, TimerCorrect is enabled so Correct_Area runs after the timer's interval.
    ''' Otherwise every colCorrect entry whose Area1..Area2 span includes the area is disabled and
    ''' the message list is rebuilt. A note whose voice is 0 or less is ignored. The timer is
    ''' stopped first, so a pending correction for another area does not fire.
    ''' </summary>
    Sub Correct(ByVal Index As Integer)
        With Me
            .TimerCorrect.Enabled = False
            frmBase.Message("", Color.Black, False)
            If cNote.Voice(Index) > 0 Then
                ' cNote(Index) gives the area number that indexes colChordLabel and the other
                ' per-area collections below.
                CorrectArea = cNote(Index)
                If CheckNotePitch(CorrectArea) Then
                    .TimerCorrect.Enabled = True
                Else
                    For Area As Integer = 1 To colCorrect.Count
                        Dim CorrectItem As Correct
                        CorrectItem = colCorrect.Item(Area)
                        If CorrectItem.Area1 <= CorrectArea And CorrectItem.Area2 >= CorrectArea Then
                            CorrectItem.Enabled = False
                        End If
                    Next
                    fMessage.ReMake_Message()
                End If
                ' Outside note entry, later areas are rechecked until the first label in a later
                ' bar. Worked: if area 5 is in bar 2, areas 6 and 7 are too and area 8 is in bar
                ' 3, then areas 6 and 7 are rechecked.
                If CurInsertArea = 0 Then
                    Dim AreaBar As Integer = CType(colChordLabel.Item(CorrectArea), ChordLabel).Bar
                    For Area As Integer = CorrectArea + 1 To Score.AreaCount
                        Dim ChordLabel As ChordLabel = CType(colChordLabel.Item(Area), ChordLabel)
                        If ChordLabel.Bar > AreaBar Then Exit For
                        CheckNotePitch(Area)
                    Next
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns cCorrect.CheckChord for the area's stored chord. When IsDisplay is True it also
    ''' colours and names the label from that result. Stored equals computed gives code 1. A
    ''' mismatch with a computed chord gives code 2 and shows the computed name. A computed 0 gives
    ''' code 3. With no stored chord it shows code 0 with the computed name and ChordBuild, or code
    ''' 4. When IsDisplay is False it returns 0 and only writes the stored chord's name or clears
    ''' the text.
    ''' </summary>
    Function GetAreaChord(ByVal Area As Integer, ByVal IsDisplay As Boolean) As Integer
        Dim ChordLabel As ChordLabel
        ChordLabel = colChordLabel.Item(Area)
        If IsDisplay Then
            With ChordLabel
                GetAreaChord = cCorrect.CheckChord(.ChordIndex, .Area)
                If .ChordIndex > 0 Then
                    ' ChordBuild runs for the stored chord before the comparison, whether or not
                    ' it matches.
                    fChord.ChordBuild(.ChordIndex, .Area)
                    If .ChordIndex <> GetAreaChord Then
                        If GetAreaChord > 0 Then
                            ChordColor(ChordLabel, 2)
                            .Text = fMessage.ChordName(GetAreaChord)
                        Else
                            ChordColor(ChordLabel, 3)
                        End If
                    Else
                        ChordColor(ChordLabel, 1)
                        .Text = fMessage.ChordName(GetAreaChord)
                    End If
                Else
                    If GetAreaChord > 0 Then
                        ChordColor(ChordLabel, 0)
                        .Text = fMessage.ChordName(GetAreaChord)
                        fChord.ChordBuild(GetAreaChord, .Area)
                    Else
                        ChordColor(ChordLabel, 4)
                    End If
                End If
            End With
        Else
            With ChordLabel
                If .ChordIndex > 0 Then
                    .Text = fMessage.ChordName(.ChordIndex)
                Else
                    .Text = ""
                End If
            End With
        End If
    End Function

    ''' <summary>
    ''' Recolours an area's chord label and position label and returns True only when the area is
    ''' full with no problem; every other path ends with the default False. Fullness comes from how
    ''' many voices are filled; the chord check compares cCorrect.CheckChord with the stored chord.
    ''' Don records the outcome: 0 means fine, 1 a stored chord with no computed alternative, and 2
    ''' no chord while fewer than four rests are present. The position label shades from
    ''' clrlblPosInit at 0 through GhostWhite, Ivory and LemonChiffon to clrlblPos at 4. A full area
    ''' with a problem turns Orange.
    ''' </summary>
    Function CheckNotePitch(ByVal Area As Integer) As Boolean
        Dim Don As Short
        Dim ChordLabel As ChordLabel
        Dim PitchNoteCount As Short = CurrentArea(Area, "PitchNoteCount")
        Dim R As Short = CurrentArea(Area, "RestCount")
        ' An area with no pitched notes is measured by its rests. Worked: 0 pitched notes and 4
        ' rests count as 4; with no chord found the label gets code 4, but R is not below 4, so
        ' Don stays 0 and the function returns True.
        If PitchNoteCount = 0 Then PitchNoteCount = R
        Dim CorrectChordIndex As Short
        ChordLabel = colChordLabel.Item(Area)
        With ChordLabel
            If .EnabledChordBox Then
                If PitchNoteCount = 4 Then
                    CorrectChordIndex = cCorrect.CheckChord(.ChordIndex, .Area)
                    If .ChordIndex > 0 Then
                        If .ChordIndex = CorrectChordIndex Then
                            ChordColor(ChordLabel, 1)
                            Don = 0
                        Else
                            ' A stored chord that differs from the computed one gets code 2 (Don
                            ' 0) when cCorrect proposes another chord. It gets code 3 (Don 1) when
                            ' cCorrect proposes none, and only that case turns the position label
                            ' orange.
                            If CorrectChordIndex > 0 Then
                                ChordColor(ChordLabel, 2)
                                Don = 0
                            Else
                                ChordColor(ChordLabel, 3)
                                Don = 1
                            End If
                        End If
                        .Text = fMessage.ChordName(.ChordIndex)
                    Else
                        If CorrectChordIndex > 0 Then
                            ChordColor(ChordLabel, 0)
                            Don = 0
                            ' The computed chord's name is shown only while the current note lies
                            ' in this area or UserPlus.DisplayChord is set; ChordLabel_MouseLeave
                            ' follows the same rule when it clears text.
                            If CurNoteIndex > 0 Then
                                If cNote(CurNoteIndex) = Area Or UserPlus.DisplayChord Then
                                    .Text = fMessage.ChordName(CorrectChordIndex)
                                End If
                            End If
                        Else
                            ChordColor(ChordLabel, 4)
                            .Text = ""
                            If R < 4 Then Don = 2
                        End If
                    End If
                Else
                    ' A partly filled area gets green with no tooltip; how full it is shows only
                    ' through the position label colour.
                    ChordColor(ChordLabel, 0)
                    Don = 0
                End If
            Else
                ' A disabled chord box makes the area count as full and fine, so the function
                ' returns True and callers enable TimerCorrect.
                PitchNoteCount = 4
                Don = 0
            End If
        End With
        With CType(collblPos.Item(Area), Label)
            Select Case PitchNoteCount
                Case 4
                    If Don > 0 Then
                        .BackColor = Color.Orange
                    Else
                        .BackColor = clrlblPos
                        Return True
                    End If
                Case 3
                    .BackColor = Color.LemonChiffon
                Case 2
                    .BackColor = Color.Ivory
                Case 1
                    .BackColor = Color.GhostWhite
                Case 0
                    .BackColor = clrlblPosInit
            End Select
        End With
    End Function

    ''' <summary>
    ''' A left click replaces the label with its chord combo box, filled by SelectChord and dropped
    ''' down with the stored chord preselected. Shift plus a left click, when ScorePlus.ChangeKey is
    ''' set, replaces the label with a key combo box listing key names. Locked labels ignore clicks.
    ''' Without a licence a message box appears unless the score's ID equals the tested literal. The
    ''' MouseLeave and DropDownClosed handlers swap each box back to its label.
    ''' </summary>
    Sub ChordLabel_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChordLabel.Click
        With Me
            If Not fIndicator.lblPlay.Visible Then
                If IsLicense And Not fIndicator.lblPlay.Visible Then
                    Dim ChordLabel As ChordLabel = CType(sender, ChordLabel)
                    If Not ChordLabel.Locked Then
                        If e.Button = Windows.Forms.MouseButtons.Left And Not IsShift Then
                            .Cursor = Cursors.WaitCursor
                            ' Hiding the label and sending it back leaves the box brought to the
                            ' front below as the visible control.
                            ChordLabel.Visible = False
                            ChordLabel.SendToBack()
                            Dim ChordBox As ChordBox = CType(colChordBox.Item(ChordLabel.Index), ChordBox)
                            With ChordBox
                                .BringToFront()
                                SelectChord(.Area, .Index)
                                ' Tag is applied as SelectedIndex only when the list is long
                                ' enough, because Tag keeps an earlier value when the stored chord
                                ' is not in the fresh list.
                                If ChordBox.Items.Count > ChordLabel.Tag Then
                                    ChordBox.SelectedIndex = ChordLabel.Tag
                                End If
                                .DroppedDown = True
                                .Visible = True
                            End With
                        ElseIf e.Button = Windows.Forms.MouseButtons.Left And IsShift Then
                            If ScorePlus.ChangeKey Then
                                ChordLabel.SendToBack()
                                ChordLabel.Visible = False
                                Dim KeyBox As ComboBox = CType(colKeyBox.Item(ChordLabel.Index), ComboBox)
                                ' Worked: a minor score gives (-1 + 1) * ... + 8 = 8. A major
                                ' score whose MoreModulate converts to -1 or 1 gives 1 * 6 * 1 + 8
                                ' = 14. The loop then adds KeyBoxCount + 1 keys after the blank
                                ' first item, so 9 or 15 keys.
                                Dim KeyBoxCount As Short = (CInt(Score.IsMinor(0)) + 1) * 6 * Math.Abs(CShort(ScorePlus.MoreModulate)) + 8
                                With KeyBox.Items
                                    .Clear()
                                    .Add("")
                                    For I As Integer = 0 To KeyBoxCount
                                        .Add((fIndicator.KeyString(BoxTonality(I, 0), CType(BoxTonality(I, 1), Boolean)).Substring(User.LanguageMusical * 5, 5)).TrimEnd())
                                    Next
                                End With
                                KeyBox.Visible = True
                                KeyBox.DroppedDown = True
                            End If
                        End If
                        .Cursor = Cursors.Default
                    End If
                Else
                    ' An unlicensed click shows a message, skipped for the score whose ID equals
                    ' the tested literal; ChordLabel_MouseEnter also lets that score through.
                    If Not Score.ID = "LAYLA" Then
                        MessageBox.Show(fMessage.StringWord(338), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enlarges an enabled chord label to twice its width, centred on its default position, gives
    ''' it a 9 pt font, and brings it to the front. For a full area it calls GetAreaChord with
    ''' display on and turns the text green when a chord is computed. Otherwise it calls ChordBuild
    ''' for the stored chord with the area's key. StaticCount lets only the first enter since the
    ''' last leave act, because ChordLabel_MouseLeave resets it to 0.
    ''' </summary>
    Sub ChordLabel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChordLabel.MouseEnter
        With Me
            If (IsLicense Or Score.ID = "LAYLA") And Not fIndicator.lblPlay.Visible Then
                StaticCount += 1
                If StaticCount = 1 Then
                    Dim ChordLabel As ChordLabel = CType(sender, ChordLabel)
                    With ChordLabel
                        If .EnabledChordBox Then
                            .Width = .DefaultWidth * 2
                            ' Worked: DefaultWidth 40 and DefaultLeft 100 give width 80 and left
                            ' 80, adding 20 px on each side.
                            .Left = .DefaultLeft - .DefaultWidth / 2
                            If ChordFontLarge Is Nothing Then ChordFontLarge = New Font(Me.Font.Name, Single.Parse(9))
                            .Font = ChordFontLarge
                            If CurrentArea(.Area, "PitchNoteCount") = 4 Then
                                If GetAreaChord(.Area, True) > 0 Then
                                    .ForeColor = Color.Green
                                End If
                            Else
                                If (.ChordIndex > 0) Then
                                    fChord.ChordBuild(.ChordIndex, Score.Tonality(.Area), Score.IsMinor(.Area))
                                End If
                            End If
                            .BringToFront()
                        End If
                    End With
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Undoes ChordLabel_MouseEnter by restoring the default position, width and 8 pt font. A label
    ''' without a stored chord loses its text unless chords are displayed or the current note is in
    ''' its area. A label with a chord gets the chord's name back and the colour ChordColor last
    ''' stored, which replaces any green MouseEnter applied.
    ''' </summary>
    Public Sub ChordLabel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChordLabel.MouseLeave
        With Me
            If Not fIndicator.lblPlay.Visible Then
                Dim ChordLabel As ChordLabel = CType(sender, ChordLabel)
                With ChordLabel
                    .Left = .DefaultLeft
                    .Width = .DefaultWidth
                    If ChordFontSmall Is Nothing Then ChordFontSmall = New Font(Me.Font.Name, Single.Parse(8))
                    .Font = ChordFontSmall
                    If .ChordIndex = 0 Then
                        If Not UserPlus.DisplayChord Then
                            If CurNoteIndex > 0 Then
                                If .Area <> cNote(CurNoteIndex) Then
                                    .Text = ""
                                End If
                            Else
                                .Text = ""
                            End If
                        End If
                    Else
                        .Text = fMessage.ChordName(.ChordIndex)
                        .ForeColor = .CheckForeColor
                    End If
                End With
                StaticCount = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' Hides the chord box when the pointer leaves it and shows the label again; the box's Index is
    ''' the label's key in colChordLabel.
    ''' </summary>
    Sub ChordBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ChordBox As ChordBox = CType(sender, ChordBox)
        Dim ChordLabel As ChordLabel = CType(colChordLabel.Item(ChordBox.Index), ChordLabel)
        ChordLabel.Visible = True
        ChordBox.Visible = False
    End Sub

    ''' <summary>
    ''' The same swap for the key box, whose Tag holds the area number.
    ''' </summary>
    Sub KeyBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim KeyBox As ComboBox = CType(sender, ComboBox)
        Dim KeyLabel As ChordLabel = CType(colChordLabel.Item(KeyBox.Tag), ChordLabel)
        KeyLabel.Visible = True
        KeyBox.Visible = False
    End Sub

    ''' <summary>
    ''' Commits the chord box choice. A nonzero SelectedIndex stores the item's text, uses the index
    ''' as Tag, and takes the chord index found at that position of colBoxItem; entry 0 clears the
    ''' chord. The area is then rechecked, and TimerCorrect is enabled for it when it is complete
    ''' and consistent. Focus then goes to fMain.
    ''' </summary>
    Sub ChordBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Refresh()
        Dim ChordBox As ChordBox = CType(sender, ChordBox)
        Dim ChordLabel As ChordLabel = CType(colChordLabel.Item(ChordBox.Index), ChordLabel)
        With ChordLabel
            If ChordBox.SelectedIndex > 0 Then
                .Text = ChordBox.SelectedItem
                .Tag = ChordBox.SelectedIndex
                ' SelectedIndex is used directly as the 1-based colBoxItem position, so from entry
                ' 1 onward box entry k must match colBoxItem item k.
                .ChordIndex = colBoxItem.Item(.Tag)
            Else
                .Tag = 0
                ' Clearing leaves the label green and empty until CheckNotePitch recolours it just
                ' below.
                .ForeColor = Color.Green
                .ChordIndex = 0
                .Text = ""
            End If
            If CheckNotePitch(.Area) Then
                CorrectArea = .Area
                TimerCorrect.Enabled = True
            End If
            SetEdit(True)
        End With
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Applies the key chosen in the key box from the clicked area forward. Each following area
    ''' that still has the clicked area's old key takes the new key and is rechecked. The loop stops
    ''' at the first area that already has the new key or has some other key. The clicked area's key
    ''' label shows the new name only when it differs from the previous area's key. Finally the
    ''' clicked area is rechecked, and TimerCorrect is enabled when it is complete.
    ''' </summary>
    Sub KeyBox_DropDownClosed(ByVal sender As System.Windows.Forms.ComboBox, ByVal e As System.EventArgs)
        Dim KeyBox As ComboBox = CType(sender, ComboBox)
        Dim KeyLabel As Label = CType(colKeyLabel.Item(KeyBox.Tag), Label)
        ' Entry 0 is the blank item, so the BoxTonality row is SelectedIndex - 1. Choosing the
        ' blank, or no item (-1), gives a negative row and changes nothing.
        Dim TonalityIndex As Short = KeyBox.SelectedIndex - 1
        Dim Tonality As Short
        Dim Minor As Boolean
        Dim Language As Short
        If TonalityIndex >= 0 Then
            Tonality = BoxTonality(TonalityIndex, 0)
            Minor = CType(BoxTonality(TonalityIndex, 1), Boolean)
            Language = User.LanguageMusical
            ' Language 2 reads field 0 here, while ChordLabel_Click passes LanguageMusical
            ' unchanged.
            If Language = 2 Then Language = 0
            ' Picking the area's current key returns immediately, before fMain.Select at the end
            ' is reached.
            If Score.Tonality(KeyBox.Tag) = Tonality And Score.IsMinor(KeyBox.Tag) = Minor Then Exit Sub
            ' Tag - 1 is the previous area; when Tag is 1 this reads Tonality(0) and IsMinor(0),
            ' as ChordLabel_Click also reads IsMinor(0).
            If Score.Tonality(KeyBox.Tag - 1) <> Tonality Or Score.IsMinor(KeyBox.Tag - 1) <> Minor Then
                KeyLabel.Text = ((fIndicator.KeyString(Tonality, Minor)).Substring(Language * 5, 5)).TrimEnd
                KeyLabel.Visible = True
            Else
                KeyLabel.Visible = False
            End If
            Me.Cursor = Cursors.WaitCursor
            With frmBase.PrgBar
                .Value = 0
                .Visible = True
                .Invalidate()
            End With
            Me.Refresh()
            Dim PreTonality As Short = Score.Tonality(KeyBox.Tag)
            Dim PreIsMinor As Boolean = Score.IsMinor(KeyBox.Tag)
            frmBase.PrgBar.Maximum = Score.AreaCount
            ' Worked: areas 3 to 6 are in C and area 7 is in G; choosing D at area 3 changes areas
            ' 3 to 6 and stops at 7. If area 5 were already in D, the loop would stop there and
            ' hide its key label, since D no longer starts at area 5.
            For Area As Integer = KeyBox.Tag To Score.AreaCount
                Dim AreaKeyLabel As Label = CType(colKeyLabel.Item(Area), Label)
                If Score.Tonality(Area) = Tonality And Score.IsMinor(Area) = Minor Then
                    AreaKeyLabel.Visible = False
                    Exit For
                End If
                If PreTonality = Score.Tonality(Area) And PreIsMinor = Score.IsMinor(Area) Then
                    Score.Tonality(Area) = Tonality
                    Score.IsMinor(Area) = Minor
                    CheckNotePitch(Area)
                    frmBase.PrgBar.Value = Area
                Else
                    Exit For
                End If
            Next
            SetEdit(True)
            If CheckNotePitch(KeyBox.Tag) Then
                CorrectArea = KeyBox.Tag
                TimerCorrect.Enabled = True
            End If
            Me.Cursor = Cursors.Default
            frmBase.PrgBar.Visible = False
        End If
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Maps a check code to a label colour and tooltip. It also stores the colour in CheckForeColor
    ''' so ChordLabel_MouseLeave can restore it. Codes 0 (green) and 1 (blue-violet) clear the
    ''' tooltip. Codes 2 to 4 are magenta with the tooltips StringWord 493, 349 and 350. Any other
    ''' code leaves the label unchanged.
    ''' </summary>
    Public Sub ChordColor(ByVal CheckChordLabel As ChordLabel, ByVal CheckNum As Short)
        Dim ColorRed As Color = Color.Magenta
        Dim ColorGreen As Color = Color.Green
        Dim ColorPurple As Color = Color.BlueViolet
        With CheckChordLabel
            Select Case CheckNum
                Case 0
                    .ForeColor = ColorGreen
                    .CheckForeColor = ColorGreen
                    Me.ToolTip1.SetToolTip(CheckChordLabel, "")
                Case 1
                    .ForeColor = ColorPurple
                    .CheckForeColor = ColorPurple
                    Me.ToolTip1.SetToolTip(CheckChordLabel, "")
                Case 2
                    .ForeColor = ColorRed
                    .CheckForeColor = ColorRed
                    Me.ToolTip1.SetToolTip(CheckChordLabel, fMessage.StringWord(493))
                Case 3
                    .ForeColor = ColorRed
                    .CheckForeColor = ColorRed
                    Me.ToolTip1.SetToolTip(CheckChordLabel, fMessage.StringWord(349))
                Case 4
                    .ForeColor = ColorRed
                    .CheckForeColor = ColorRed
                    Me.ToolTip1.SetToolTip(CheckChordLabel, fMessage.StringWord(350))
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Moves the current note one staff position up or down, or nudges a rest. A pitched note moves
    ''' only within MinPosition..MaxPosition, and it refuses to move up from 28 or down from 35. It
    ''' beeps when BadPositionUD or BadPosition rejects the new position. An accepted move plays the
    ''' pitch for 500, calls SetEdit(True) and rechecks through Correct.
    ''' </summary>
    Private Sub MoveNotePosition(ByVal IsUp As Boolean)
        With Me.picScore
            Dim Voice As Short = cNote.Voice(CurNoteIndex)
            Dim Pos As Short = cNote.Position(CurNoteIndex)
            Dim StepY, ScoreY As Single
            Dim Steps As Integer
            Dim UpSpace, DownSpace As Single
            If cNote.PitchNumber(CurNoteIndex) > 0 Then
                If IsUp Then
                    If Pos < MaxPosition Then
                        If Pos = 28 Then
                            Beep()
                            Exit Sub
                        Else
                            Pos += 1
                        End If
                        If BadPositionUD(Pos, cNote(CurNoteIndex), Voice) Or BadPosition(Pos, cNote(CurNoteIndex), Voice) > 0 Then
                            Beep()
                            Exit Sub
                        End If
                        Note.Note_Move(CurNoteIndex, Pos)
                        fControl.OneNotePlay(cNote.PitchNumber(CurNoteIndex), 500)
                        SetEdit(True)
                        Correct(CurNoteIndex)
                    End If
                Else
                    If Pos > MinPosition Then
                        If Pos = 35 Then
                            Beep()
                            Exit Sub
                        Else
                            Pos -= 1
                        End If
                        If BadPositionUD(Pos, cNote(CurNoteIndex), Voice) Or BadPosition(Pos, cNote(CurNoteIndex), Voice) > 0 Then
                            Beep()
                            Exit Sub
                        End If
                        Note.Note_Move(CurNoteIndex, Pos)
                        fControl.OneNotePlay(cNote.PitchNumber(CurNoteIndex), 500)
                        SetEdit(True)
                        Correct(CurNoteIndex)
                    End If
                End If
            Else
                ' A rest with LinkValue 0 moves 4 px per step inside a band around its voice's
                ' line. GetScoreY receives Abs(Voice - 5), which maps voices 1 to 4 onto 4 to 1.
                With cNote
                    If .LinkValue(CurNoteIndex) = 0 Then
                        Steps = .Steps(CurNoteIndex)
                        StepY = .LocationY(CurNoteIndex)
                        ScoreY = GetScoreY(Math.Abs(Voice - 5), Steps)
                        ' Odd voices get UpSpace 20 and DownSpace -5; even voices get 5 and -20.
                        ' Moving up stops once StepY is above the band (below ScoreY + DownSpace);
                        ' moving down stops once it is below the band (above ScoreY + UpSpace).
                        UpSpace = (Voice Mod 2) * 15 + 5
                        DownSpace = ((Voice Mod 2) - 1) * 15 - 5
                        ' CInt(True) is -1, so up gives (-2 + 1) * 4 = -4 px and Position rises by
                        ' 1. Down gives +4 px and Position falls by 1.
                        Dim Moved As Integer = (CInt(IsUp) * 2 + 1) * 4.0!
                        If StepY < ScoreY + DownSpace And IsUp Then Exit Sub
                        If StepY > ScoreY + UpSpace And Not IsUp Then Exit Sub
                        Note.Rest_Move(CurNoteIndex, Moved)
                        .Position(CurNoteIndex) -= CInt(IsUp) * 2 + 1
                    End If
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Acts on arrows, Tab, Shift+Tab, Backspace and Space, returns True for them, and otherwise
    ''' returns the default False. It is declared Shadows, so the framework's own calls reach the
    ''' base implementation; this version runs only from frmMain_PreviewKeyDown.
    ''' </summary>
    Protected Shadows Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        With Me.picScore
            If Score.Bars > 0 Then
                If CurNoteIndex > 0 Then
                    ' Keys.Left to Keys.Down are 37 to 40, so subtracting 37 gives 0 left, 1 up, 2
                    ' right and 3 down. Modifiers set high bits of keyData, so Shift plus an arrow
                    ' matches none of these cases. MoveCurrent numbers directions 1 up, 2 left, 3
                    ' down and 4 right.
                    Select Case CInt(keyData) - 37
                        Case 3 'Down
                            ' UpDownKeyPitch swaps roles. When it is set, Up and Down move between
                            ' voices and PageUp/PageDown in frmMain_KeyDown change the pitch; when
                            ' it is clear, the roles are reversed.
                            If UserPlus.UpDownKeyPitch Then
                                MoveCurrent(3)
                            Else
                                MoveNotePosition(False)
                            End If
                            Return True
                        Case 1 'Up
                            If UserPlus.UpDownKeyPitch Then
                                MoveCurrent(1)
                            Else
                                MoveNotePosition(True)
                            End If
                            Return True
                        Case 0 'Left
                            MoveCurrent(2)
                            Return True
                        Case 2 'Right
                            MoveCurrent(4)
                            Return True
                    End Select
                End If
                Select Case keyData
                    Case Keys.Tab
                        NextArea()
                        fMain.Select()
                        Return True
                    Case Keys.Shift Or Keys.Tab
                        NextArea(True)
                        fMain.Select()
                        Return True
                    ' Backspace steps backward, like Shift+Tab.
                    Case Keys.Back
                        NextArea(True)
                        fMain.Select()
                        Return True
                    Case Keys.Space
                        ' In note entry, Space moves the voice selection to the next voice for
                        ' which CurrentArea returns False and Voice_Select accepts. Outside note
                        ' entry, Space starts or stops playback.
                        If CurInsertArea > 0 Then
                            Dim usVoice As Short = fIndicator.lblVoice.Tag
                            Dim IsTopBass As Short = CShort(Score.IsBase(CurInsertArea))
                            Dim IsFound As Boolean = False
                            Dim Voice As Short
                            ' CShort(True) is -1, so VoicedIni is 2 for a base area and 1
                            ' otherwise, and Voice Mod 3 + VoicedIni cycles through 2..4 or 1..3.
                            ' Worked: a base area starting at voice 3 tries 2, 4, 3; another area
                            ' starting at 3 tries 1, 2, 3.
                            Dim VoicedIni As Short = Math.Abs(IsTopBass) + 1
                            Voice = usVoice
                            ' With FreezeToolStripBtn visible, all four voices are cycled; for
                            ' example, Voice Mod 4 + 1 starting at voice 2 tries 3, 4, 1, 2.
                            If frmBase.FreezeToolStripBtn.Visible Then
                                For I As Integer = 1 To 4
                                    Voice = Voice Mod 4 + 1
                                    If Not CurrentArea(CurInsertArea, Voice) Then
                                        If frmBase.Voice_Select(Voice, CurInsertArea) Then
                                            IsFound = True
                                            Exit For
                                        End If
                                    End If
                                Next
                            Else
                                For I As Integer = 1 To 3
                                    Voice = Voice Mod 3 + VoicedIni
                                    If Not CurrentArea(CurInsertArea, Voice) Then
                                        If frmBase.Voice_Select(Voice, CurInsertArea) Then
                                            IsFound = True
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        Else
                            fControl.PlayStop_Music()
                        End If
                        Return True
                End Select
            End If
        End With
    End Function

    ' Mono asks IsInputKey twice a key press, .NET Framework once; PreviewKeyDown comes once on both.
    Private Sub frmMain_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        ' The key's action runs inside IsInputKey during this event, before KeyDown fires.
        e.IsInputKey = IsInputKey(e.KeyData)
    End Sub

    ''' <summary>
    ''' Clears the flags KeyDown sets for Shift and Ctrl; the mouse handlers read them.
    ''' </summary>
    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.ShiftKey
                IsShift = False
            Case Keys.ControlKey
                IsCtrl = False
        End Select
    End Sub

    ''' <summary>
    ''' With a score loaded, clears correction marks and then dispatches the key. F1 plays from area
    ''' 1, F9 steps through enabled corrections, and Shift and Ctrl set flags. Other keys first act
    ''' on the current note: accidentals, tie, rest conversion, PageUp and PageDown. If none
    ''' applies, the key enters a note or rest in the insertion area: letters and digits choose a
    ''' staff position for the voice, Enter repeats the previous position or a default, Shift+Enter
    ''' places a rest, and Escape ends key entry. After a placement the voice or the area advances
    ''' according to the user settings.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        With Me.picScore
            If Score.Bars > 0 Then
                fMessage.Clear_Correct(False)
                Select Case e.KeyCode
                    Case Keys.None
                        Exit Sub
                    Case Keys.F1
                        StartPlayArea = 1
                        fControl.PlayStop_Music()
                    Case Keys.F9
                        If colCorrect.Count > 0 Then
                            ' Worked: with items 1 and 3 enabled and CorrectDisplay 0, successive
                            ' presses show 1, then 3. The next press clears the display and resets
                            ' to 0, so the press after that shows 1 again.
                            Do While CorrectDisplay < colCorrect.Count
                                CorrectDisplay += 1
                                Dim CorrectItem As Correct = colCorrect.Item(CorrectDisplay)
                                With CorrectItem
                                    If .Enabled Then
                                        fMessage.Clear_Correct(True)
                                        fMessage.Display_Correct(.Index)
                                        Exit Sub
                                    End If
                                End With
                            Loop
                            fMessage.Clear_Correct(True)
                            CorrectDisplay = 0
                        End If
                    ' These empty cases keep Home and End out of the Case Else branch, so they
                    ' never edit notes.
                    Case Keys.Home
                    Case Keys.End
                    Case Keys.ShiftKey
                        IsShift = True
                    Case Keys.ControlKey
                        IsCtrl = True
                    Case Else
                        If CurNoteIndex > 0 Then
                            Dim CurNote As Integer = cNote(CurNoteIndex)
                            Select Case e.KeyCode
                                ' e.Shift is Boolean and True converts to -1 (all bits set). So
                                ' Keys.Back And e.Shift equals Keys.Back when Shift is held and 0
                                ' otherwise, and only Shift+Backspace reaches ChangeToRest. The
                                ' same idiom gives Shift+3 in the raise case and Shift+Enter for a
                                ' rest below.
                                Case Keys.Back And e.Shift
                                    Note.ChangeToRest(CurNoteIndex)
                                    Exit Sub
                                Case Keys.PageUp
                                    If UserPlus.UpDownKeyPitch Then
                                        MoveNotePosition(True)
                                    Else
                                        MoveCurrent(1)
                                    End If
                                    Exit Sub
                                Case Keys.PageDown
                                    If UserPlus.UpDownKeyPitch Then
                                        MoveNotePosition(False)
                                    Else
                                        MoveCurrent(3)
                                    End If
                                    Exit Sub
                                ' B and the minus keys lower the note a half step; V, the plus
                                ' keys and Shift+3 raise it. Each uses the name HalfNote returns,
                                ' and an empty string means no such step, so nothing happens.
                                ' Notes with voice 0 or less are excluded.
                                Case Keys.B, Keys.OemMinus, Keys.Subtract
                                    If cSharpFlat.HalfNote(CurNoteIndex, -1, CurNote) <> "" And cNote.Voice(CurNoteIndex) > 0 Then
                                        cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurNoteIndex, -1, CurNote), CurNoteIndex, -1)
                                    End If
                                    Exit Sub
                                Case e.Shift And Keys.D3, Keys.V, Keys.Oemplus, Keys.Add
                                    If cSharpFlat.HalfNote(CurNoteIndex, 1, CurNote) <> "" And cNote.Voice(CurNoteIndex) > 0 Then
                                        cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurNoteIndex, 1, CurNote), CurNoteIndex, 1)
                                    End If
                                    Exit Sub
                                ' N and * call HalfInterval with direction 0, only for a pitched
                                ' note with a voice.
                                Case Keys.N, Keys.Multiply
                                    If CurNoteIndex > 0 Then
                                        If cNote.Voice(CurNoteIndex) > 0 And cNote.PitchNumber(CurNoteIndex) > 0 Then
                                            cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurNoteIndex, 0, cNote(CurNoteIndex)), CurNoteIndex, 0)
                                        End If
                                    End If
                                    Exit Sub
                                ' T removes the note's tie when it has one. Otherwise it ties to
                                ' Combine_Note's first nonzero result, trying argument 0 before
                                ' argument 1.
                                Case Keys.T
                                    Dim NoteIndex As Integer = CurNoteIndex
                                    If NoteIndex > 0 Then
                                        Dim PictureBox As PictureBox = fMain.picScore
                                        Dim X1 As Integer = Combine_Note(NoteIndex, 0)
                                        Dim X2 As Integer = Combine_Note(NoteIndex, 1)
                                        If cNote.TieIndex(NoteIndex) > 0 Then
                                            Tie.Delete(cNote.TieIndex(NoteIndex), PictureBox)
                                        Else
                                            If X1 > 0 Or X2 > 0 Then
                                                If X1 > 0 Then
                                                    Tie.Load(NoteIndex, X1, PictureBox)
                                                ElseIf X2 > 0 Then
                                                    Tie.Load(NoteIndex, X2, PictureBox)
                                                End If
                                            End If
                                        End If
                                    End If
                                    Exit Sub
                            End Select
                        End If
                        ' Note entry needs an insertion area within 1..AreaCount.
                        If CurInsertArea > 0 And CurInsertArea <= Score.AreaCount Then
                            Dim Area As Integer = CurInsertArea
                            Dim VoiceName As String = ""
                            Dim VoicedI, BindMinus As Short
                            ' With no voice chosen in fIndicator, entry uses the first voice for
                            ' which CurrentArea returns False. The search runs from 4 down in base
                            ' areas of exercises and outside exercises, and from 1 up in other
                            ' exercise areas. If all four return True, VoicedI stays 0 and the key
                            ' does nothing.
                            If fIndicator.lblVoice.Tag > 0 Then
                                VoicedI = fIndicator.lblVoice.Tag
                            ElseIf Score.IsExercises Then
                                If Score.IsBase(Area) Then
                                    For I As Integer = 4 To 1 Step -1
                                        If Not CurrentArea(Area, I) Then
                                            VoicedI = I
                                            Exit For
                                        End If
                                    Next
                                Else
                                    For I As Integer = 1 To 4
                                        If Not CurrentArea(Area, I) Then
                                            VoicedI = I
                                            Exit For
                                        End If
                                    Next
                                End If
                            Else
                                For I As Integer = 4 To 1 Step -1
                                    If Not CurrentArea(Area, I) Then
                                        VoicedI = I
                                        Exit For
                                    End If
                                Next
                            End If
                            If VoicedI > 0 Then
                                If CurrentArea(Area, VoicedI) Then Exit Sub
                                ' Column is 0 for voices 1 and 2 and 1 for voices 3 and 4, and
                                ' each column is 25 positions higher. Keys X through M map in
                                ' order to positions 10 to 26; for example, voice 3 with Q gives
                                ' 13 + 25 = 38.
                                Dim Column As Short = ((VoicedI + 1) \ 2) - 1
                                Dim X As Single = NotesAreaX(Area)
                                Dim OldCurNoteIndex As Integer = CurNoteIndex
                                Dim IsRest As Boolean = False
                                Dim Y As Short
                                Select Case e.KeyCode
                                    Case Keys.X : Y = 10 + Column * 25
                                    Case Keys.Z : Y = 11 + Column * 25
                                    Case Keys.A : Y = 12 + Column * 25
                                    Case Keys.Q : Y = 13 + Column * 25
                                    Case Keys.D1, Keys.NumPad1 : Y = 14 + Column * 25
                                    Case Keys.D2, Keys.NumPad2 : Y = 15 + Column * 25
                                    Case Keys.D3, Keys.NumPad3 : Y = 16 + Column * 25
                                    Case Keys.D4, Keys.NumPad4 : Y = 17 + Column * 25
                                    Case Keys.D5, Keys.NumPad5 : Y = 18 + Column * 25
                                    Case Keys.D6, Keys.NumPad6 : Y = 19 + Column * 25
                                    Case Keys.D7, Keys.NumPad7 : Y = 20 + Column * 25
                                    Case Keys.D8, Keys.NumPad8 : Y = 21 + Column * 25
                                    Case Keys.D9, Keys.NumPad9 : Y = 22 + Column * 25
                                    Case Keys.D0, Keys.NumPad0 : Y = 23 + Column * 25
                                    Case Keys.O : Y = 24 + Column * 25
                                    Case Keys.K : Y = 25 + Column * 25
                                    Case Keys.M : Y = 26 + Column * 25
                                    ' Listed before plain Enter so Shift+Enter is caught as a
                                    ' rest; without Shift the expression is 0 and Enter falls
                                    ' through to the next case.
                                    Case Keys.Enter And e.Shift : IsRest = True
                                    Case Keys.Enter
                                        ' Enter reuses the position of the voice's previous note
                                        ' from GetPreVoiceIndex. When there is none, odd voices
                                        ' get 14 + Column * 25 and even voices 7 more. Worked:
                                        ' voice 2 gives 21, voice 3 gives 39, voice 4 gives 46.
                                        Dim PreVoiceIndex As Integer = GetPreVoiceIndex(VoicedI, CurInsertArea)
                                        If PreVoiceIndex > 0 Then
                                            Y = cNote.Position(PreVoiceIndex)
                                        Else
                                            Y = 14 + Column * 25 + Math.Abs(VoicedI Mod 2 - 1) * 7
                                        End If
                                    Case Keys.Escape
                                        frmBase.FinishKeyPress(True)
                                        Exit Sub
                                    Case Else
                                        Exit Sub
                                End Select
                                Dim Yaxis As Single = NotesAreaY(Area, Y)
                                ' CurNoteIndex stays 0 while a rest is created, until
                                ' SetCurrentNote sets it. For a note it is restored before
                                ' Note.Load, and the loaded note then becomes current through
                                ' SetCurrentNote.
                                CurNoteIndex = 0
                                If IsRest Then
                                    Dim RestIndex As Integer = Note.RestNew(CurInsertArea, VoicedI, 0)
                                    Note.SetCurrentNote(RestIndex)
                                    Note.PreNotesChange(RestIndex, VoicedI)
                                Else
                                    ' The position must pass both BadPositionUD and BadPosition,
                                    ' the same tests MoveNotePosition applies; otherwise the key
                                    ' only beeps.
                                    If Not BadPositionUD(Y, Area, VoicedI) And BadPosition(Y, Area, VoicedI) = 0 Then
                                        CurNoteIndex = OldCurNoteIndex
                                        ' Note.MouseUp at the same point completes the placement
                                        ' as a mouse drop would. mClickIndex is cleared afterwards
                                        ' so MouseMove and MouseUp do not treat the new note as a
                                        ' drag.
                                        mClickIndex = Note.Load("W", X, Yaxis, picScore, nColorCurrent)
                                        Note.SetCurrentNote(mClickIndex)
                                        Note.MouseUp(X, Yaxis, picScore)
                                    Else
                                        CurNoteIndex = OldCurNoteIndex
                                        Beep()
                                        Exit Sub
                                    End If
                                End If
                                mClickIndex = 0
                                ' With a fixed voice, KeyMoveVnew (when the freeze button is
                                ' visible) or KeyMoveV decides whether entry moves to another
                                ' voice of the same area, using the three-voice cycle Space uses.
                                ' When no voice is found, the voice resets unless KeyKeepVoice is
                                ' set, and entry moves to the next area. With no fixed voice,
                                ' entry moves on once the area holds four notes.
                                If fIndicator.lblVoice.Tag > 0 Then
                                    Dim IsKeyMove As Boolean
                                    If frmBase.FreezeToolStripBtn.Visible Then
                                        IsKeyMove = UserPlus.KeyMoveVnew
                                    Else
                                        IsKeyMove = UserPlus.KeyMoveV
                                    End If
                                    If IsKeyMove Then
                                        BindMinus = CShort(Score.IsBase(Area))
                                        Dim IsFound As Boolean = False
                                        Dim VoicedIni As Short = Math.Abs(BindMinus) + 1
                                        Dim Voice As Short = VoicedI
                                        For I As Integer = 1 To 3
                                            Voice = Voice Mod 3 + VoicedIni
                                            If Not CurrentArea(Area, Voice) Then
                                                If frmBase.Voice_Select(Voice, Area) Then
                                                    IsFound = True
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        If Not IsFound Then
                                            If Not UserPlus.KeyKeepVoice Then
                                                ' BindMinus is -1 for a base area, giving -1 * -3 +
                                                ' 1 = 4, and 0 otherwise, giving 1. The label text
                                                ' is then StringWord 107 or 104.
                                                Dim VoiceI As Short = BindMinus * -3 + 1
                                                fIndicator.lblVoice.Tag = VoiceI
                                                fIndicator.lblVoice.Text = fMessage.StringWord(VoiceI + 103)
                                            End If
                                            ' When NextArea finds no later area, key entry ends
                                            ' through FinishKeyPress.
                                            If Not NextArea() Then
                                                frmBase.FinishKeyPress(True)
                                            End If
                                        End If
                                    Else
                                        If Not NextArea() Then
                                            frmBase.FinishKeyPress(True)
                                        End If
                                    End If
                                Else
                                    If CurrentArea(Area, "NoteCount") = 4 Then
                                        If Not NextArea() Then
                                            frmBase.FinishKeyPress(True)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Moves the insertion area forward to the next suitable area and scrolls so it is visible,
    ''' returning True. It returns False when note entry is off, when the current area is past
    ''' AreaCount, or when no later area qualifies.
    ''' </summary>
    Private Function NextArea() As Boolean
        If CurInsertArea > 0 Then
            If CurInsertArea <= Score.AreaCount Then
                Dim FoundArea As Integer = NextArea(False)
                If FoundArea > 0 Then
                    ' When the chord label's Y plus 183 exceeds the form's height, the chord label
                    ' is scrolled into view. Otherwise the position label is scrolled into view
                    ' when the chord label's Y is within the height. MoveCurrent applies the same
                    ' rule.
                    Dim core As Integer = 183
                    Dim AreaPosLabel As Label = CType(collblPos(FoundArea), Label)
                    Dim AreaChordLabel As ChordLabel = CType(colChordLabel(FoundArea), ChordLabel)
                    If AreaChordLabel.Location.Y + core > fMain.Height Then
                        fMain.ScrollControlIntoView(AreaChordLabel)
                    ElseIf AreaChordLabel.Location.Y < fMain.Height Then
                        fMain.ScrollControlIntoView(AreaPosLabel)
                    End If
                    Return True
                Else
                    Return False
                End If
            Else
                Exit Function
            End If
        Else
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Searches from the insertion area, in one direction, for an area whose chord box is enabled
    ''' and, when a voice is chosen, for which CurrentArea returns False for that voice. The area
    ''' found becomes the insertion area, and both the old and new areas are repainted. Returns that
    ''' area, or 0 with nothing changed. Preview True searches backward (used by Shift+Tab and
    ''' Backspace); False searches forward.
    ''' </summary>
    Public Function NextArea(ByVal Preview As Boolean) As Integer
        Dim ShiftI, PlayI As Integer
        Dim Area As Integer
        ' CShort(True) is -1, so the step is -1 toward area 1 when Preview is True and +1 toward
        ' AreaCount otherwise. Worked: from area 5 backward, areas 4, 3, 2, 1 are tried.
        Dim UPorDOWN As Short = (CShort(Preview) * 2 + 1)
        If Preview Then PlayI = 1 Else PlayI = Score.AreaCount
        Dim AreaChordLabel As ChordLabel
        For ShiftI = CurInsertArea + UPorDOWN To PlayI Step UPorDOWN
            AreaChordLabel = colChordLabel.Item(ShiftI)
            If AreaChordLabel.EnabledChordBox Then
                If fIndicator.lblVoice.Tag > 0 Then
                    If Not CurrentArea(ShiftI, CInt(fIndicator.lblVoice.Tag)) Then
                        Area = ShiftI
                        Exit For
                    End If
                Else
                    Area = ShiftI
                    Exit For
                End If
            End If
        Next
        If Area > 0 Then
            Dim OldInsert As Integer = CurInsertArea
            CurInsertArea = Area
            ' The old area is repainted with voice 0 to remove its highlight before the new area
            ' is painted with the chosen voice.
            If OldInsert > 0 Then VoiceAreaPaint(0S, OldInsert)
            VoiceAreaPaint(fIndicator.lblVoice.Tag, CurInsertArea)
        End If
        Return Area
    End Function

    ''' <summary>
    ''' Repaints an area. During note entry, an area sharing a bar with the insertion area causes
    ''' the insertion area to be painted instead, with the chosen voice highlighted. An area in
    ''' another bar keeps SetVoice 0 and is painted plainly.
    ''' </summary>
    Sub Area_ReDraw(ByVal Area As Integer)
        Dim SetVoice As Short
        If CurInsertArea > 0 Then
            If Note.GetBar(Area) = Note.GetBar(CurInsertArea) Then
                SetVoice = fIndicator.lblVoice.Tag
                Area = CurInsertArea
            End If
        Else
            SetVoice = 0
        End If
        VoiceAreaPaint(SetVoice, Area)
    End Sub

    ''' <summary>
    ''' Fills the rectangle from (X1, Y1) to (X2, Y2) on flagGraphics and draws a border of the
    ''' given pen width over it.
    ''' </summary>
    Private Sub Score_Paint(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal BackColor As Brush, ByVal Canvas As PictureBox, ByVal BorderColor As Color, ByVal Width As Single)
        Dim rectangle As New Rectangle(CInt(X1), CInt(Y1), CInt(X2 - X1), CInt(Y2 - Y1))
        ' The border rectangle is Width smaller on both axes so the pen line stays inside the
        ' fill. Worked: X1 10, X2 50, Width 1 gives a fill 40 wide and a border 39 wide.
        Dim rectangle2 As New Rectangle(CInt(X1), CInt(Y1), CInt(X2 - X1 - Width), CInt(Y2 - Y1 - Width))
        Dim p As New Pen(BorderColor, Width)
        flagGraphics.FillRectangle(BackColor, rectangle)
        flagGraphics.DrawRectangle(p, rectangle2)
        p.Dispose()
    End Sub

    ''' <summary>
    ''' Redraws one area. Note.Score_Paint first clears the area's rectangle in clrScore. For voices
    ''' 1 to 4 it then draws an Ivory box framed in the voice's colour, marking that voice's range
    ''' with a short text label. Note.Area_ReDraw finally draws the area's content on top. Voice 0
    ''' gives only the clear and redraw, which NextArea uses to remove a highlight. The Font created
    ''' here is disposed at the end.
    ''' </summary>
    Private Sub VoiceAreaPaint(ByVal Voice As Short, ByVal Area As Integer)
        Dim ScoreYT As Single
        Dim Steps As Integer
        Dim X1, X2, Y1, Y2 As Single
        Dim UpSpace As Integer
        Dim Font As Font
        Dim Position As Integer
        ' Steps is derived from the area's Y at position 60, and PositionY uses it for every range
        ' position below.
        Steps = GetSteps(NotesAreaY(Area, 60))
        UpSpace = 20
        Font = New Font(frmBase.lblMessage.Font.Name, 8)
        Dim ColorYell As Brush = Brushes.Ivory
        Dim C As Brush
        With Note
            With .Area_Rectangle(Area)
                X1 = .X
                X2 = .Width + X1
                Y1 = .Y
                Y2 = Y1 + .Height
            End With
            .Score_Paint(X1, Y1, X2, Y2, clrScore, picScore)
            If Voice > 0 Then
                Select Case Voice
                    Case 0 : C = Brushes.White
                    Case 1 : C = Brushes.LightGray
                    Case 2 : C = Brushes.Teal
                    Case 3 : C = Brushes.Olive
                    Case 4 : C = Brushes.LightCoral
                    Case Else : C = Brushes.White
                End Select
                Dim ColorCoror As Color
                Select Case Voice
                    Case 0 : ColorCoror = Color.White
                    Case 1 : ColorCoror = Color.DimGray
                    Case 2 : ColorCoror = Color.Teal
                    Case 3 : ColorCoror = Color.Olive
                    Case 4 : ColorCoror = Color.Coral
                    Case Else : ColorCoror = Color.White
                End Select
                With Note.Area_Rectangle(Area, False)
                    X1 = .X
                    X2 = .Width + X1
                    Y1 = .Y
                    Y2 = Y1 + .Height
                End With
                ' Voice 1 (Bss.) spans from its high range position down to the area bottom. Voice
                ' 4 (Sop.) spans from the area top to its low range position. Voices 2 and 3 span
                ' from high to low with UpSpace (20 px) added on each side. Worked: if RangeTnrH
                ' maps to y 100 and RangeTnrL to y 140, the tenor box runs from 80 to 160.
                Select Case Voice - 1
                    Case 0
                        Position = GetPosition(Score.RangeBasH, Voice, Area)
                        ScoreYT = PositionY(CShort(Position), Steps)
                        Score_Paint(X1, ScoreYT, X2, Y2, ColorYell, picScore, ColorCoror, 1)
                        flagGraphics.DrawString("Bss.", Font, Brushes.Black, X1, Y2 - UpSpace / 2 - 3)
                    Case 1
                        Position = GetPosition(Score.RangeTnrH, Voice, Area)
                        Y1 = PositionY(CShort(Position), Steps) - UpSpace
                        Position = GetPosition(Score.RangeTnrL, Voice, Area)
                        Y2 = PositionY(CShort(Position), Steps) + UpSpace
                        Score_Paint(X1, Y1, X2, Y2, ColorYell, picScore, ColorCoror, 1)
                        flagGraphics.DrawString("Tnr.", Font, Brushes.Black, X1, Y1)
                    Case 2
                        Position = GetPosition(Score.RangeAltH, Voice, Area)
                        Y1 = PositionY(CShort(Position), Steps) - UpSpace
                        Position = GetPosition(Score.RangeAltL, Voice, Area)
                        Y2 = PositionY(CShort(Position), Steps) + UpSpace
                        Score_Paint(X1, Y1, X2, Y2, ColorYell, picScore, ColorCoror, 1)
                        flagGraphics.DrawString("Alt.", Font, Brushes.Black, X1, Y2 - UpSpace / 2 - 3)
                    Case 3
                        Position = GetPosition(Score.RangeSopL, Voice, Area)
                        Y2 = PositionY(CShort(Position), Steps)
                        Score_Paint(X1, Y1, X2, Y2, ColorYell, picScore, ColorCoror, 1)
                        flagGraphics.DrawString("Sop.", Font, Brushes.Black, X1, Y1)
                End Select
            End If
            .Area_ReDraw(Area)
        End With
        Font.Dispose()
    End Sub

    ''' <summary>
    ''' Moves the current-note selection and returns the new note index, or 0 when nothing moves.
    ''' Directions 1 and 3 pick a note of a neighbouring voice in the same area. Directions 2 and 4
    ''' pick the nearest earlier or later area holding an unlocked note of the same voice. Locked
    ''' notes are never chosen. After a left or right move the view scrolls by the 183-pixel rule
    ''' NextArea uses.
    ''' </summary>
    Function MoveCurrent(ByVal Direction As Short) As Integer
        Dim NoteIndex, OldNoteIndex As Integer
        Dim Voice, DirectionSet As Short
        If CurNoteIndex > 0 Then
            ' NoteIndex here holds the area number taken from cNote and indexes colAreaNotesIndex.
            NoteIndex = cNote(CurNoteIndex)
            Voice = cNote.Voice(CurNoteIndex)
            Select Case Direction
                Case 1, 3
                    Dim SetDirection As Integer
                    Dim AreaIndex As Integer
                    ' DirectionSet is -1 for up and 1 for down, so up wants Voice + 1 then Voice +
                    ' 2, and down wants Voice - 1 then Voice - 2. The guard stops up at voice 4
                    ' ((1 Mod 3) * 3 + 1) and down at voice 1 ((3 Mod 3) * 3 + 1).
                    DirectionSet = Direction - 2
                    If Voice = ((Direction Mod 3) * 3 + 1) Then Exit Function
                    For AreaIndex = 1 To colAreaNotesIndex(NoteIndex).Count
                        SetDirection = CType(colAreaNotesIndex(NoteIndex).Item(AreaIndex), Integer)
                        ' An adjacent voice wins at once; a note two voices away is only a
                        ' fallback when no adjacent one appears. Worked: going up from voice 2
                        ' with voice 3 locked selects the voice 4 note.
                        If (cNote.Voice(SetDirection) = Voice - DirectionSet Or cNote.Voice(SetDirection) = Voice - (DirectionSet * 2)) And Not cNote.Locked(SetDirection) Then
                            If cNote.Voice(SetDirection) = Voice - DirectionSet Then
                                MoveCurrent = SetDirection
                                Exit For
                            End If
                            MoveCurrent = SetDirection
                        End If
                    Next
                Case 2
                    Dim AreaIndex As Integer
                    ' Area 1 has nothing to its left. Otherwise areas are tried downward, and Exit
                    ' Do leaves OldNoteIndex on the matched area for the scroll below. With no
                    ' match it ends at 0 and the result stays 0.
                    If NoteIndex = 1 Then Exit Function
                    OldNoteIndex = NoteIndex - 1
                    Do While OldNoteIndex > 0
                        For AreaIndex = 1 To colAreaNotesIndex(OldNoteIndex).Count
                            With cNote
                                If .Voice(colAreaNotesIndex(OldNoteIndex).Item(AreaIndex)) = Voice And Not .Locked(colAreaNotesIndex(OldNoteIndex).Item(AreaIndex)) Then
                                    MoveCurrent = colAreaNotesIndex(OldNoteIndex).Item(AreaIndex)
                                    Exit Do
                                End If
                            End With
                        Next
                        OldNoteIndex -= 1
                    Loop
                Case 4
                    Dim AreaIndex As Integer
                    ' Mirror of the left search, running up to AreaCount.
                    If NoteIndex = Score.AreaCount Then Exit Function
                    OldNoteIndex = NoteIndex + 1
                    Do While OldNoteIndex <= Score.AreaCount
                        For AreaIndex = 1 To colAreaNotesIndex(OldNoteIndex).Count
                            With cNote
                                If .Voice(colAreaNotesIndex(OldNoteIndex).Item(AreaIndex)) = Voice And Not .Locked(colAreaNotesIndex(OldNoteIndex).Item(AreaIndex)) Then
                                    MoveCurrent = colAreaNotesIndex(OldNoteIndex).Item(AreaIndex)
                                    Exit Do
                                End If
                            End With
                        Next
                        OldNoteIndex += 1
                    Loop
            End Select
            If MoveCurrent > 0 Then
                Note.SetCurrentNote(MoveCurrent)
            Else
                Exit Function
            End If
            ' Up and down moves leave OldNoteIndex at 0, so only left and right moves scroll.
            If OldNoteIndex > 0 Then
                Dim ViewBar As Integer = 183
                Dim AreaPosLabel As Label = CType(collblPos(OldNoteIndex), Label)
                Dim AreaChordLabel As ChordLabel = CType(colChordLabel(OldNoteIndex), ChordLabel)
                With AreaChordLabel
                    If .Location.Y + ViewBar > fMain.Height Then
                        fMain.ScrollControlIntoView(AreaChordLabel)
                    ElseIf .Location.Y < fMain.Height Then
                        fMain.ScrollControlIntoView(AreaPosLabel)
                    End If
                End With
            End If
        End If
    End Function

    ''' <summary>
    ''' Sizes the score picture to the client area minus 50 px at the bottom. Turns on KeyPreview so
    ''' the form sees keys before its child controls. Sets TimerCorrect to 300 ms, so a correction
    ''' runs that long after the timer is enabled. Then builds the key table and initializes the
    ''' score on fMain.picScore.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me.picScore
            .Left = 0
            .Top = 0
            .Width = Me.ClientRectangle.Width
            .Height = Me.ClientRectangle.Height - 50
        End With
        KeyPreview = True
        TimerCorrect.Interval = 300
        BuildTonality(0, True)
        Score_Initialize(fMain.picScore, True)
    End Sub

    Private Sub picScore_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScore.MouseDown
        With Me.picScore
            If IsLicense Then
                ' IsfPanel turns the next mouse-down into a no-op and clears itself.
                If IsfPanel Then
                    IsfPanel = False
                    Exit Sub
                End If
                ' An empty score under the product name in the literal opens the new-score dialog
                ' instead of placing anything.
                If Score.Bars = 0 And Application.ProductName = "Desk Top Harmony CE" Then
                    Dim dlgNew As New dlgNew
                    dlgNew.Tag = "New"
                    dlgNew.ShowDialog(Me)
                    Exit Sub
                End If
                If fIndicator.lblPlay.Visible Then Exit Sub
                fMessage.Clear_Correct(False)
                If e.Button = MouseButtons.Left Then
                    ' Left clicks act only under a non-default cursor, which MouseMove sets over
                    ' notes, rests and areas with enabled chord boxes.
                    If .Cursor <> Cursors.Default Then
                        Dim NoteIndex As Integer = Note.GetIndex(e.X, e.Y)
                        If NoteIndex > 0 Then
                            If NoteIndex <> CurNoteIndex Then
                                If cNote.Locked(NoteIndex) Then
                                    If IsCtrl Then
                                        If CreatorsID(Score.Copyright) Then
                                            Note.SetCurrentNote(NoteIndex)
                                        Else
                                            cSharpFlat.HalfInterval(cSharpFlat.HalfNote(NoteIndex, 0, cNote(NoteIndex)), NoteIndex, 0)
                                        End If
                                    End If
                                Else
                                    Note.SetCurrentNote(CInt(NoteIndex))
                                End If
                                Exit Sub
                            End If
                        Else
                            NoteIndex = Note.GetRestIndex(e.X, e.Y)
                            If NoteIndex > 0 Then
                                If Not cNote.Locked(NoteIndex) Then Note.SetCurrentNote(NoteIndex)
                                Exit Sub
                            End If
                        End If
                        ' Reached with the current note under the pointer or with no note there. A
                        ' drag on the current note keeps the note's own X.
                        CurArea = NotesArea(e.X, e.Y)
                        If NoteIndex > 0 Then
                            DownX = cNote.LocationX(NoteIndex)
                        Else
                            DownX = e.X
                        End If
                        If CurArea > 0 Then Note.MouseDown(e.X, NotesAreaY(e.Y), picScore, NoteIndex)
                    End If
                ElseIf e.Button = MouseButtons.Right Then
                    Dim NoteIndex As Integer = Note.GetIndex(e.X, e.Y)
                    If NoteIndex > 0 Then
                        If Not cNote.Locked(NoteIndex) Then
                            Note.SetCurrentNote(NoteIndex)
                            Dim frmPanel As New frmPanel
                            With frmPanel
                                If picScore.Top < 0 Then
                                    ' The panel's position adds to the pointer position the
                                    ' difference between the main window's outer and client sizes,
                                    ' the splitter distance, and fixed offsets of 50 and 5. It
                                    ' also adds picScore's negative offset when the picture is
                                    ' scrolled.
                                    .Top = e.Y + picScore.Top + fBase.Height - fBase.ClientRectangle.Height + 50
                                Else
                                    .Top = e.Y + fBase.Height - fBase.ClientRectangle.Height + 50
                                End If
                                If picScore.Left < 0 Then
                                    .Left = e.X + picScore.Left + frmBase.SplitContainer3.SplitterDistance + frmBase.Width - frmBase.ClientRectangle.Width + 5
                                Else
                                    .Left = e.X + frmBase.SplitContainer3.SplitterDistance + frmBase.Width - frmBase.ClientRectangle.Width + 5
                                End If
                                .Width = 72
                                .Show()
                            End With
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows the pointer coordinates first. When licensed and not playing, during a drag
    ''' (mClickIndex &gt; 0) it moves the note vertically within its area, shows Cursors.No outside
    ''' that area, and writes the pitch name to CurPosLabel. Without a drag it sets the cursor and
    ''' shows details for the note or rest under the pointer. It also widens the hovered area's
    ''' position label to show the pitch at the pointer's height.
    ''' </summary>
    Private Sub picScore_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScore.MouseMove
        ' This static local hides the StartY field and keeps the last snapped Y across calls.
        ' Note.MouseMove therefore runs only when the pointer crosses to another staff position.
        ' It is reset to 0 whenever no drag is active.
        Static StartY As Single
        With Me
            fIndicator.LFPath.Text = CStr(e.X) & "," & CStr(e.Y)
            Dim CurMoveArea As Integer = NotesArea(e.X, e.Y)
            If IsLicense And Not fIndicator.lblPlay.Visible Then
                If CurMoveArea > 0 Then
                    If mClickIndex > 0 Then
                        If CurMoveArea <> CurArea Then
                            .picScore.Cursor = Cursors.No
                        Else
                            With .picScore
                                .Cursor = Cursors.Hand
                                Dim NowMoveStepY As Single = NotesAreaY(e.Y)
                                If NowMoveStepY <> StartY Then
                                    StartY = NowMoveStepY
                                    Note.MouseMove(DownX, StartY, picScore)
                                    CurPosLabel.Text = (GetNoteString(GetPitchNumber(GetPosition(StartY), False, CurMoveArea), CurMoveArea).Substring(User.LanguageMusical * 5, 5)).TrimEnd()
                                End If
                            End With
                        End If
                    Else
                        StartY = 0.0!
                        Dim NoteIndex As Integer = Note.GetIndex(e.X, e.Y)
                        If NoteIndex > 0 Then
                            If cNote.Visible(NoteIndex) Then
                                If cNote.Locked(NoteIndex) Then
                                    If IsCtrl Then
                                        .picScore.Cursor = Cursors.Hand
                                    Else
                                        .picScore.Cursor = Cursors.Default
                                    End If
                                Else
                                    .picScore.Cursor = Cursors.Hand
                                End If
                                ' Voice holds the note's pitch number. A note linked to a
                                ' colSharpFlat entry with nonzero UpDown is named from that pitch
                                ' and the accidental; otherwise the name comes from the pitch at
                                ' the pointer. The name updates only while the pointer is exactly
                                ' on the note's position.
                                Dim Voice As Short = cNote.PitchNumber(NoteIndex)
                                Dim Pos, PitchNumber As Short
                                Pos = GetPosition(e.Y)
                                PitchNumber = GetPitchNumber(Pos, False, CurMoveArea)
                                Dim Position As Short = cNote.Position(NoteIndex)
                                If Pos = Position Then
                                    Dim strName As String
                                    If cNote.LinkItem(NoteIndex) > 0 Or cNote.LinkOther(NoteIndex) > 0 Then
                                        Dim ChangeKey As Short
                                        Dim NoteSharpFlat As SharpFlat
                                        If cNote.LinkItem(NoteIndex) > 0 Then
                                            NoteSharpFlat = colSharpFlat.Item(cNote.LinkItem(NoteIndex))
                                            ChangeKey = NoteSharpFlat.UpDown
                                        Else
                                            NoteSharpFlat = colSharpFlat.Item(cNote.LinkOther(NoteIndex))
                                            ChangeKey = NoteSharpFlat.UpDown
                                        End If
                                        If ChangeKey <> 0 Then
                                            strName = (GetNoteString(Voice, CurMoveArea, ChangeKey, NoteSharpFlat.Name).Substring(User.LanguageMusical * 5, 5)).TrimEnd
                                        Else
                                            strName = (GetNoteString(PitchNumber, 0).Substring(User.LanguageMusical * 5, 5)).TrimEnd
                                        End If
                                    Else
                                        strName = (GetNoteString(PitchNumber, 0).Substring(User.LanguageMusical * 5, 5)).TrimEnd
                                    End If
                                    CurPosLabel.Text = strName
                                End If
                                fIndicator.Display(NoteIndex)
                            End If
                        Else
                            NoteIndex = Note.GetRestIndex(e.X, e.Y)
                            If NoteIndex > 0 Then
                                If Not cNote.Locked(NoteIndex) Then
                                    .picScore.Cursor = Cursors.Hand
                                    fIndicator.Display(NoteIndex)
                                End If
                            Else
                                Dim ChordLabel As ChordLabel = CType(colChordLabel.Item(CurMoveArea), ChordLabel)
                                If ChordLabel.EnabledChordBox Then
                                    .picScore.Cursor = Cursors.Cross
                                    ' When the hovered area changes, its position label grows 15
                                    ' px on each side and to 15 px high. The previously hovered
                                    ' label shrinks back if it is still wider than lblPosSize.
                                    ' CurPosLabel then points at the new label.
                                    With collblPos.Item(CurMoveArea)
                                        If .Tag <> CurPosIndex Then
                                            .Visible = False
                                            .Left -= 15
                                            .Width += 30
                                            .Height = 15 ' A whole line of the 9 pt font inside the border: Mono draws no line cut short.
                                            If CurPosIndex > 0 Then
                                                With collblPos.Item(CurPosIndex)
                                                    If .Width > lblPosSize Then
                                                        .Visible = False
                                                        ' A label returns to 8 px high when (Tag +
                                                        ' Resolution - 1) Mod Resolution is 0 and to 6 px
                                                        ' otherwise. Worked: with Resolution 4, areas 1, 5
                                                        ' and 9 get 8 px and the rest get 6 px.
                                                        If (CInt(collblPos.Item(CurPosIndex).Tag) + Score.Resolution - 1) Mod Score.Resolution > 0 Then
                                                            .Height = 6
                                                        Else
                                                            .Height = 8
                                                        End If
                                                        .Width -= 30
                                                        .Left += 15
                                                        .Visible = True
                                                    End If
                                                End With
                                            End If
                                            .Visible = True
                                            CurPosIndex = CurMoveArea
                                            CurPosLabel.Text = ""
                                            CurPosLabel = CType(collblPos.Item(CurMoveArea), Label)
                                        End If
                                    End With
                                    ' The pitch name is rewritten on every move while the pointer
                                    ' is over an enabled area.
                                    CurPosLabel.Text = (GetNoteString(GetPitchNumber(GetPosition(e.Y), False, 0), 0).Substring(User.LanguageMusical * 5, 5)).TrimEnd()
                                Else
                                    ' Over an area whose chord box is disabled, any widened label
                                    ' is shrunk back and CurPosIndex cleared, the same steps used
                                    ' when the pointer is outside every area.
                                    .picScore.Cursor = Cursors.Default
                                    If CurPosIndex > 0 Then
                                        With collblPos.Item(CurPosIndex)
                                            .Text = ""
                                            .Visible = False
                                            If (CInt(.Tag) + Score.Resolution - 1) Mod Score.Resolution > 0 Then
                                                .Height = 6
                                            Else
                                                .Height = 8
                                            End If
                                            .Width -= 30
                                            .Left += 15
                                            .Visible = True
                                            CurPosIndex = 0
                                        End With
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Outside every area only rests are detected; otherwise any widened position
                    ' label is restored.
                    Dim NoteIndex As Integer = Note.GetRestIndex(e.X, e.Y)
                    If NoteIndex > 0 Then
                        If Not cNote.Locked(NoteIndex) Then
                            .picScore.Cursor = Cursors.Hand
                            fIndicator.Display(NoteIndex)
                        End If
                    Else
                        With .picScore
                            .Cursor = Cursors.Default
                            If CurPosIndex > 0 Then
                                With collblPos.Item(CurPosIndex)
                                    .Text = ""
                                    .Visible = False
                                    If (CInt(.Tag) + Score.Resolution - 1) Mod Score.Resolution > 0 Then
                                        .Height = 6
                                    Else
                                        .Height = 8
                                    End If
                                    .Width -= 30
                                    .Left += 15
                                    .Visible = True
                                    CurPosIndex = 0
                                End With
                            End If
                        End With
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Finishes a drag. Released inside the starting area, the note is made current and dropped at
    ''' the area's X and the pointer's snapped Y. Released elsewhere, it is moved back to its stored
    ''' location and dropped there. Me.Select then returns keyboard focus to the form.
    ''' </summary>
    Private Sub picScore_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScore.MouseUp
        With Me
            If mClickIndex > 0 And Not fIndicator.lblPlay.Visible Then
                Dim CurMoveArea As Integer = NotesArea(e.X, e.Y)
                If CurMoveArea = CurArea Then
                    Note.SetCurrentNote(mClickIndex)
                    Note.MouseUp(NotesAreaX(CurMoveArea), NotesAreaY(e.Y), .picScore)
                Else
                    Dim PositionX, PositionY As Single
                    With cNote
                        PositionX = .LocationX(mClickIndex)
                        PositionY = .LocationY(mClickIndex)
                        Note.Move(mClickIndex, PositionX, PositionY, nColorCurrent)
                        Note.MouseUp(PositionX, PositionY, CType(sender, PictureBox))
                    End With
                End If
                DownX = 0
            End If
            Me.Select()
        End With
    End Sub

    ''' <summary>
    ''' Turns the position label of an area with pitched notes into a 20 px play button with an
    ''' Azure background and a play image; LeavelblPos reverses this.
    ''' </summary>
    Public Sub lblPos_Enter(ByVal sender As Label, ByVal e As System.EventArgs)
        If Not fIndicator.lblPlay.Visible Then
            With sender
                Dim core As Integer = 20
                Dim PlayButtonheight As Integer = core - lblPosSize
                Dim Area As Integer = .Tag
                If CurrentArea(Area, "PitchNoteCount") > 0 Then
                    ' Worked: growing from 8 to 20 px adds 12, so moving 6 px left and up keeps
                    ' the label centred. Moved and grown in one step: under Mono the moved 8 px
                    ' label left the pointer, and the Leave/Enter pair that followed looped.
                    .SetBounds(CInt(.Left - (PlayButtonheight / 2)), CInt(.Top - (PlayButtonheight / 2)), core, core)
                    .BackColor = Color.Azure
                    .Image = My.Resources.PlayHS
                End If
            End With
        End If
    End Sub

    Public Sub lblPos_Leave(ByVal sender As System.Windows.Forms.Label, ByVal e As System.EventArgs)
        If Not fIndicator.lblPlay.Visible Then
            LeavelblPos(sender)
        End If
    End Sub

    ''' <summary>
    ''' A left click on the position label of an area with pitched notes stops playback and restarts
    ''' it from that area. StartPlayArea records the area, so LeavelblPos colours its label
    ''' clrPlayStart. Focus returns to fMain even when nothing plays.
    ''' </summary>
    Public Sub lblPos_Click(ByVal sender As Label, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not fIndicator.lblPlay.Visible Then
            Dim Area As Integer = sender.Tag
            If IsLicense Then
                If e.Button = MouseButtons.Left Then
                    If CurrentArea(Area, "PitchNoteCount") > 0 Then
                        fControl.Stop_Music()
                        StartPlayArea = Area
                        fControl.Play_Music(StartPlayArea)
                    End If
                End If
            End If
        End If
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Restores a position label to its saved location from ArrayLabelPos and to a lblPosSize
    ''' square, and removes the play image. It then colours the label clrPlayStart for the start
    ''' area, or through CheckNotePitch for any other area. Labels of areas without pitched notes
    ''' are left unchanged, matching lblPos_Enter, which enlarges only the others.
    ''' </summary>
    Public Sub LeavelblPos(ByVal PosLabel As Label)
        With PosLabel
            Dim Area As Integer = .Tag
            If CurrentArea(Area, "PitchNoteCount") > 0 Then
                .Location = New Point(ArrayLabelPos(Area, 0), ArrayLabelPos(Area, 1))
                .Size = New Size(lblPosSize, lblPosSize)
                .Image = Nothing
                PosLabel.Refresh()
                If Area = StartPlayArea Then
                    .BackColor = clrPlayStart
                Else
                    CheckNotePitch(Area)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns True when the area's notes match the chord cChord gives for index 4 (major) or 1004
    ''' (minor). If the area has no notes, the notes of earlier areas in the same bar are used
    ''' instead. In a base area a voice 1 note must match element 0 of the chord; in other areas a
    ''' voice 4 note must match any of elements 1 to 5. BreakContextMenuStrip_Opening offers the
    ''' half-cadence item only when this returns True.
    ''' </summary>
    Private Function HalfCadence(ByVal Area As Integer) As Boolean
        Dim Chord As Chord = cChord.GetChord(CStr(4 - 1000 * CInt(Score.IsMinor(Area))))
        Dim BaseBass As Collection
        Dim AreaNoteIndex As Collection
        ' CInt(True) is -1, so a minor area takes 3 off Tonality * 7. Worked: Tonality 2 gives 14
        ' for major and 11 for minor.
        Dim CheckPitch As Short = Score.Tonality(Area) * 7 + CInt(Score.IsMinor(Area)) * 3
        Dim VoiceEnd As Short
        BaseBass = New Collection()
        AreaNoteIndex = New Collection()
        Dim VoiceIni As Short = (CInt(Score.IsBase(Area)) + 1) * 3 + 1
        HalfCadence = False
        For K As Integer = 1 To colAreaNotesIndex(Area).Count
            Dim NoteIndex As Integer = CType(colAreaNotesIndex(Area).Item(K), Integer)
            Dim AreaNote As clsNotes
            AreaNote = colNotes.Item(NoteIndex)
            BaseBass.Add(AreaNote, CStr(NoteIndex))
            AreaNoteIndex.Add(NoteIndex)
        Next
        ' With no notes in the area, earlier areas are added while they share the area's bar,
        ' stopping at area 0. Area 1 with no notes returns False.
        If BaseBass.Count = 0 Then
            If Area = 1 Then
                HalfCadence = False
                Exit Function
            Else
                Dim PreArea As Integer = Area - 1
                Dim PreBar As Integer = Note.GetBar(Area)
                Dim PreBarArea As Integer = Note.GetBar(PreArea)
                Do While PreBar = PreBarArea
                    For K As Integer = 1 To colAreaNotesIndex(PreArea).Count
                        Dim NoteIndex As Integer = CType(colAreaNotesIndex(PreArea).Item(K), Integer)
                        Dim AreaNote As clsNotes
                        AreaNote = colNotes.Item(NoteIndex)
                        BaseBass.Add(AreaNote, CStr(NoteIndex))
                        AreaNoteIndex.Add(NoteIndex)
                    Next
                    PreArea = PreArea - 1
                    If PreArea = 0 Then Exit Do
                    PreBarArea = Note.GetBar(PreArea)
                Loop
            End If
        End If
        For K As Integer = 1 To BaseBass.Count
            With CType(BaseBass.Item(K), clsNotes)
                If Score.IsBase(Area) Then
                    ' Adding 60 keeps the value non-negative before Mod, because Visual Basic's
                    ' Mod keeps the sign of the dividend. Worked: pitch 5 with CheckPitch 14 gives
                    ' (5 + 60 - 14) Mod 12 = 3, while 5 - 14 alone would give -9.
                    If .Voice(CType(AreaNoteIndex.Item(K), Integer)) = 1 And ((.PitchNumber(CType(AreaNoteIndex.Item(K), Integer)) + 60 - CheckPitch) Mod 12) = Chord(0) Then
                        VoiceEnd = 1
                    End If
                Else
                    For J As Integer = 1 To 5
                        If .Voice(CType(AreaNoteIndex.Item(K), Integer)) = 4 And (((.PitchNumber(CType(AreaNoteIndex.Item(K), Integer)) + 60 - CheckPitch) Mod 12) = Chord(CShort(J))) Then
                            VoiceEnd = 1
                        End If
                    Next
                End If
            End With
        Next
        If VoiceEnd = 1 Then HalfCadence = True
    End Function

    ''' <summary>
    ''' Rebuilds the chord label's context menu at each opening. A locked label gets only UnLock.
    ''' Otherwise it offers Set or Remove half cadence when HalfCadence allows it, and Lock when the
    ''' area holds no notes. Items are cleared just before the first new item is added. The opening
    ''' is cancelled when nothing was added, so a label with nothing to offer shows no menu.
    ''' </summary>
    Private Sub BreakContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BreakContextMenuStrip.Opening
        Dim CheckMenuStrip As Short
        Dim ChordLabel As ChordLabel = CType(BreakContextMenuStrip.SourceControl, ChordLabel)
        Dim Message As frmMessage = fMessage
        If ChordLabel.Locked Then
            Dim ToolStripMenuItem As New ToolStripMenuItem
            ToolStripMenuItem.Text = Message.StringDisplay(71)
            ToolStripMenuItem.Tag = "UnLock"
            BreakContextMenuStrip.Items.Clear()
            BreakContextMenuStrip.Items.Add(ToolStripMenuItem)
            ' Each opening creates fresh items with their own handler, and Clear removes the
            ' previous ones from the strip.
            AddHandler ToolStripMenuItem.Click, AddressOf BreakToolStripMenuItem_Click
            CheckMenuStrip += 1
        Else
            If HalfCadence(ChordLabel.Area) Then
                Dim ToolStripMenuItem As New ToolStripMenuItem
                If ChordLabel.HalfCadence Then
                    ToolStripMenuItem.Text = Message.StringDisplay(73)
                    ToolStripMenuItem.Tag = "Remove"
                Else
                    ToolStripMenuItem.Text = Message.StringDisplay(72)
                    ToolStripMenuItem.Tag = "Set"
                End If
                BreakContextMenuStrip.Items.Clear()
                AddHandler ToolStripMenuItem.Click, AddressOf BreakToolStripMenuItem_Click
                BreakContextMenuStrip.Items.Add(ToolStripMenuItem)
                CheckMenuStrip += 1
            End If
            If CurrentArea(ChordLabel.Area, "NoteCount") = 0 Then
                Dim ToolStripMenuItem As New ToolStripMenuItem
                ToolStripMenuItem.Text = Message.StringDisplay(70)
                ToolStripMenuItem.Tag = "Lock"
                If CheckMenuStrip = 0 Then BreakContextMenuStrip.Items.Clear()
                BreakContextMenuStrip.Items.Add(ToolStripMenuItem)
                AddHandler ToolStripMenuItem.Click, AddressOf BreakToolStripMenuItem_Click
                CheckMenuStrip += 1
            End If
        End If
        Message = Nothing
        If CheckMenuStrip = 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Acts on the item's Tag for the label the menu was opened from. Set and Remove toggle
    ''' HalfCadence and its background. Lock disables the chord box and clears the half cadence;
    ''' UnLock enables the chord box again. Every choice calls SetEdit(True).
    ''' </summary>
    Private Sub BreakToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ToolStripMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim ChordLabel As ChordLabel = CType(BreakContextMenuStrip.SourceControl, ChordLabel)
        With ChordLabel
            Select Case ToolStripMenuItem.Tag
                Case "Remove"
                    .HalfCadence = False
                    .BackColor = clrChordDefault
                Case "Set"
                    .HalfCadence = True
                    .BackColor = clrHalfCadence
                Case "UnLock"
                    .Locked = False
                    .EnabledChordBox = True
                    .BackColor = clrChordDefault
                Case "Lock"
                    .Locked = True
                    .EnabledChordBox = False
                    .HalfCadence = False
                    .BackColor = clrChordDisable
            End Select
        End With
        SetEdit(True)
    End Sub

    ''' <summary>
    ''' Works as a one-shot: the timer disables itself, and the correction runs only when
    ''' nudCorrection is 2, so under other settings the enabled timer simply lapses.
    ''' </summary>
    Private Sub TimerCorrect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCorrect.Tick
        TimerCorrect.Enabled = False
        If fControl.nudCorrection.Value = 2 Then
            cCorrect.Correct_Area(CorrectArea)
        End If
    End Sub

    Private Sub ChordBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChordBox.SelectedIndexChanged
        SetEdit(True)
    End Sub

End Class
