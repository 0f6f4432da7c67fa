''' <summary>
''' Shows an options dialog that loads the User, UserPlus, Score and My.Settings values into
''' checkboxes, combo boxes and eight numeric voice-range controls, then writes the edited values
''' back when OK is clicked. Each numeric control's Tag is an index into aryRange. One shared
''' handler copies user edits into aryRange while the user radio button is selected. Selecting the
''' score radio button shows the score's ranges and locks them; selecting the user radio button
''' restores the buffer. OK also packs checkbox states into an integer and a digit string, and then
''' refreshes or clears the chord labels.
''' </summary>
Public Class DlgOption
    ''' <summary>
    ''' Cleared at the end of Load so that changes made while loading do not count; when true, OK
    ''' shows a notice before saving.
    ''' </summary>
    Dim DisplayChanged As Boolean
    Dim nudChanged As Boolean
    ''' <summary>
    ''' Holds the eight user ranges in this order: alto high, alto low, bass high, bass low, soprano
    ''' high, soprano low, tenor high, tenor low. Each index matches a numeric control's Tag, and OK
    ''' copies the buffer to User.
    ''' </summary>
    Dim aryRange(7) As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i, j As Integer
        Dim x As Integer, stz As String
        Dim CL1 As ChordLabel
        Dim p As Integer
        Dim cnt As Integer, CL3 As ChordLabel

        If DisplayChanged = True Then MessageBox.Show(fMessage.StringWord(318), fMessage.StringDisplay(3), MessageBoxButtons.OK)
        stz = ""
        UserPlus.UpDownKeyPitch = chkUpDownKeyPitch.Checked
        UserPlus.DisplayChord = chkDisplayChord.Checked
        UserPlus.KeyMoveV = chkMoveArea.Checked
        UserPlus.KeyMoveVnew = chkMoveAreaNew.Checked
        UserPlus.KeyKeepVoice = chkKeepVoice.Checked

        ' In VB, CInt(True) is -1, so adding 2 gives 1 for checked and 2 for unchecked, and each
        ' checkbox fills one decimal digit. For example, checked, unchecked, checked, checked,
        ' unchecked gives 1 + 20 + 100 + 1000 + 20000 = 21121.
        i = CInt(chkUpDownKeyPitch.Checked) + 2
        i = i + (CInt(chkDisplayChord.Checked) + 2) * 10
        i = i + (CInt(chkMoveArea.Checked) + 2) * 100
        i = i + (CInt(chkMoveAreaNew.Checked) + 2) * 1000
        i = i + (CInt(chkKeepVoice.Checked) + 2) * 10000
        ' Fills digits 5 to 8 with 2. The earlier example becomes 222221121, and the largest
        ' possible value, 222222222, still fits in an Integer.
        For j = 5 To 8
            i = i + 2 * 10 ^ j
        Next

        UserPlus.HidePrintChordName = chkChordName.Checked
        UserPlus.HidePrintChordSymbol = chkChordSymbol.Checked
        UserPlus.w35Note = chkW35Note.Checked
        UserPlus.OverInterval = chkOverInterval.Checked
        UserPlus.Chord6to1 = chk6to1.Checked
        UserPlus.Limit56Down = chk56LImit.Checked
        UserPlus.CrossNote = chkCrossNote.Checked

        ' CShort(True) + 2 gives "1" and False gives "2", which builds a seven-character string
        ' with one digit per option in this order.
        stz = stz & CStr(CShort(UserPlus.HidePrintChordName) + 2)
        stz = stz & CStr(CShort(UserPlus.HidePrintChordSymbol) + 2)
        stz = stz & CStr(CShort(UserPlus.w35Note) + 2)
        stz = stz & CStr(CShort(UserPlus.OverInterval) + 2)
        stz = stz & CStr(CShort(UserPlus.Chord6to1) + 2)
        stz = stz & CStr(CShort(UserPlus.Limit56Down) + 2)
        stz = stz & CStr(CShort(UserPlus.CrossNote) + 2)
        User.LanguageDisplay = cmbDisplay.SelectedIndex
        User.LanguageMusical = cmbMusical.SelectedIndex
        ' The ranges are taken from aryRange rather than from the controls, so values shown in
        ' score mode are not saved as user ranges.
        User.RangeAltH = aryRange(0)
        User.RangeAltL = aryRange(1)
        User.RangeBasH = aryRange(2)
        User.RangeBasL = aryRange(3)
        User.RangeSopH = aryRange(4)
        User.RangeSopL = aryRange(5)
        User.RangeTnrH = aryRange(6)
        User.RangeTnrL = aryRange(7)
        ' A checked box stores 0 and an unchecked box stores -1; Load reverses this with the same
        ' formula.
        User.NoStartUp = (CInt(chkStartform.Checked) + 1) * -1
        User.NoHowToDisplay = (CInt(chkHowTo.Checked) + 1) * -1
        ' A checked box stores 1 and an unchecked box stores 0.
        User.ReadOnlySave = CInt(chkReadOnly.Checked) * -1
        User.IntBoolean1 = i
        User.StrBoolean1 = stz
        My.Settings.UserID = txtCreator.Text

        If nudChanged = True Then MessageBox.Show(fMessage.StringWord(319), fMessage.StringWord(28), MessageBoxButtons.OK)

        ' Chord labels are only touched when the chord display option is shown. When the option is
        ' on, matching labels are filled in; when it is off, their text is cleared.
        If chkDisplayChord.Visible = True Then
            If UserPlus.DisplayChord Then
                ' colChordLabel is read by index from 1 through Score.AreaCount.
                For p = 1 To Score.AreaCount
                    CL1 = CType(colChordLabel.Item(p), ChordLabel)
                    With CL1
                        If .EnabledChordBox Then
                            If .ChordIndex = 0 Then
                                ' Only areas with four notes are checked. A positive result from
                                ' CheckChord picks the chord name to show in green; zero or less
                                ' leaves the label as it was.
                                If CurrentArea(p, "PitchNoteCount") = 4 Then
                                    x = cCorrect.CheckChord(0, p)
                                    If x > 0 Then
                                        .ForeColor = Color.Green
                                        .Text = fMessage.ChordName(x)
                                    End If
                                End If
                            End If
                        End If
                    End With
                Next p
            Else
                ' Clears only enabled labels whose ChordIndex is 0, which mirrors the filter in
                ' the branch above.
                For cnt = 1 To Score.AreaCount
                    CL3 = CType(colChordLabel.Item(cnt), ChordLabel)
                    With CL3
                        If .EnabledChordBox Then
                            If .ChordIndex = 0 Then
                                .Text = ""
                            End If
                        End If
                    End With
                Next cnt
            End If
        End If
        ' Setting DialogResult lets a caller that used ShowDialog tell OK apart from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DlgOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' The display combo gets one entry and the musical combo gets two, and then both get one
        ' more. The stored SelectedIndex depends on this order. An index past the last item makes
        ' ComboBox throw ArgumentOutOfRangeException.
        cmbDisplay.Items.Add(fMessage.StringDisplay(1))
        cmbMusical.Items.Add(fMessage.StringDisplay(0))
        cmbMusical.Items.Add(fMessage.StringDisplay(1))

        If True Then
            cmbDisplay.Items.Add(fMessage.StringDisplay(2))
            cmbMusical.Items.Add(fMessage.StringDisplay(2))
        End If

        cmbDisplay.SelectedIndex = User.LanguageDisplay
        cmbMusical.SelectedIndex = User.LanguageMusical

        ' The Tags must be set before any Value changes, because the shared ValueChanged handler
        ' uses the Tag as the aryRange index.
        nudAltHigh.Tag = 0
        nudAltLow.Tag = 1
        nudBasHigh.Tag = 2
        nudBasLow.Tag = 3
        nudSopHigh.Tag = 4
        nudSopLow.Tag = 5
        nudTnrHigh.Tag = 6
        nudTnrLow.Tag = 7

        ' The buffer is filled before a radio button is chosen, because rbtScore_CheckedChanged
        ' reads aryRange.
        aryRange(0) = User.RangeAltH
        aryRange(1) = User.RangeAltL
        aryRange(2) = User.RangeBasH
        aryRange(3) = User.RangeBasL
        aryRange(4) = User.RangeSopH
        aryRange(5) = User.RangeSopL
        aryRange(6) = User.RangeTnrH
        aryRange(7) = User.RangeTnrL

        ' Checking rbtScore raises its CheckedChanged event, which loads the score ranges and
        ' disables the controls. Without bars, the user ranges are set directly. NumericUpDown
        ' throws if a value falls outside its Minimum and Maximum.
        If Score.Bars > 0 Then
            rbtScore.Enabled = True
            rbtScore.Checked = True
        Else
            rbtScore.Enabled = False
            rbtUser.Checked = True
            nudAltHigh.Value = CInt(User.RangeAltH)
            nudAltLow.Value = CInt(User.RangeAltL)
            nudBasHigh.Value = CInt(User.RangeBasH)
            nudBasLow.Value = CInt(User.RangeBasL)
            nudSopHigh.Value = CInt(User.RangeSopH)
            nudSopLow.Value = CInt(User.RangeSopL)
            nudTnrHigh.Value = CInt(User.RangeTnrH)
            nudTnrLow.Value = CInt(User.RangeTnrL)
        End If

        ' When the main form's New button is hidden, the range group is disabled and the creator
        ' group is hidden.
        If frmBase.ToolStripbtnNew.Visible = False Then
            grpVoiceRange.Enabled = False
            grpCreator.Visible = False
        End If

        ' Reverses the encoding used by OK: a NoStartUp of 0 gives -1, which is True, and -1 gives
        ' 0, which is False. A ReadOnlySave of 1 gives True.
        chkStartform.Checked = (CInt(User.NoStartUp) + 1) * -1
        chkReadOnly.Checked = CInt(User.ReadOnlySave) * -1
        chkUpDownKeyPitch.Checked = UserPlus.UpDownKeyPitch
        chkDisplayChord.Checked = UserPlus.DisplayChord
        chkMoveArea.Checked = UserPlus.KeyMoveV
        chkMoveAreaNew.Checked = UserPlus.KeyMoveVnew
        chkKeepVoice.Checked = UserPlus.KeyKeepVoice
        chkChordName.Checked = UserPlus.HidePrintChordName
        chkChordSymbol.Checked = UserPlus.HidePrintChordSymbol
        chkW35Note.Checked = UserPlus.w35Note
        chkOverInterval.Checked = UserPlus.OverInterval
        chk6to1.Checked = UserPlus.Chord6to1
        chk56LImit.Checked = UserPlus.Limit56Down
        chkCrossNote.Checked = UserPlus.CrossNote
        ' Only for this product name, the how-to option is shown and the read-only and new-area
        ' move options are hidden, which also changes the stacking below.
        If My.Application.Info.ProductName = "Desk Top Harmony 2" Then
            chkHowTo.Checked = (CInt(User.NoHowToDisplay) + 1) * -1
            chkHowTo.Visible = True
            chkReadOnly.Visible = False
            chkMoveAreaNew.Visible = False
        End If
        txtCreator.Text = My.Settings.UserID

        With fMessage
            GrpLanguage.Text = .StringDisplay(4)
            grpVoiceRange.Text = .StringDisplay(5)
            lblMusical.Text = .StringDisplay(6)
            lblDisplay.Text = .StringDisplay(7)
            lblBass.Text = .StringDisplay(8)
            lblTenor.Text = .StringDisplay(9)
            lblAlto.Text = .StringDisplay(10)
            lblSoprano.Text = .StringDisplay(11)
            lblLow.Text = .StringDisplay(12)
            lblHigh.Text = .StringDisplay(13)
            btnReset.Text = .StringDisplay(14)
            Cancel_Button.Text = .StringDisplay(15)
            chkStartform.Text = .StringWord(418)
            chkHowTo.Text = .StringWord(458)
            Cancel_Button.Text = .StringWord(27)
            chkReadOnly.Text = .StringWord(466)
            grpCreator.Text = .StringDisplay(65)
            tpPreset.Text = .StringDisplay(79)
            tpRange.Text = .StringDisplay(5)
            chkUpDownKeyPitch.Text = .StringWord(484)
            chkDisplayChord.Text = .StringWord(485)
            chkMoveArea.Text = .StringDisplay(82)
            chkMoveAreaNew.Text = .StringDisplay(83)
            tpKey.Text = .StringDisplay(84)
            grpGeneral.Text = .StringDisplay(85)
            grpKeyInput.Text = .StringDisplay(86)
            chkKeepVoice.Text = .StringWord(490)
            chkChordName.Text = .StringWord(491)
            chkChordSymbol.Text = .StringWord(492)
            tbPrint.Text = .StringDisplay(89)
            grpPrint.Text = .StringDisplay(90)
            grpCorrect.Text = .StringWord(495)
            tbCorrect.Text = .StringWord(20)
            chkW35Note.Text = .StringWord(494)
            chkOverInterval.Text = .StringWord(496)
            chk6to1.Text = .StringWord(497)
            chkCrossNote.Text = .StringWord(498)
            chk56LImit.Text = .StringWord(499)
        End With

        ' Stacks the visible checkboxes downward from y = 120 in steps of 25 pixels so hidden ones
        ' leave no gap. With how-to shown and read-only hidden, the positions are 120, 145, 170
        ' and 195.
        i = 120
        chkStartform.Location = New Point(30, i)
        If chkHowTo.Visible = True Then
            i = i + 25
            chkHowTo.Location = New Point(30, i)
        End If
        If chkReadOnly.Visible = True Then
            i = i + 25
            chkReadOnly.Location = New Point(30, i)
        End If
        If chkUpDownKeyPitch.Visible = True Then
            i = i + 25
            chkUpDownKeyPitch.Location = New Point(30, i)
        End If
        If chkDisplayChord.Visible = True Then
            i = i + 25
            chkDisplayChord.Location = New Point(30, i)
        End If

        ' Resetting the flags after all controls are filled keeps changes made during loading from
        ' triggering the messages on OK.
        nudChanged = False
        DisplayChanged = False
    End Sub

    Private Sub cmbDisplay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DisplayChanged = True
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ' These are fixed default ranges. In user mode the shared handler also copies them into
        ' aryRange; in score mode the displayed values change but the buffer does not.
        nudAltHigh.Value = 74
        nudAltLow.Value = 55
        nudBasHigh.Value = 62
        nudBasLow.Value = 41
        nudSopHigh.Value = 81
        nudSopLow.Value = 60
        nudTnrHigh.Value = 69
        nudTnrLow.Value = 48
    End Sub

    Private Sub nudSopLow_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        nudChanged = True
    End Sub

    ''' <summary>
    ''' Checking one of the two start options unchecks and disables the other, so both can never be
    ''' checked at once. Unchecking chkStartform here raises its own handler, which leaves chkHowTo
    ''' enabled.
    ''' </summary>
    Private Sub chkHowTo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHowTo.CheckedChanged
        If chkHowTo.Checked Then
            chkStartform.Checked = False
            chkStartform.Enabled = False
        Else
            chkStartform.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This mirrors chkHowTo_CheckedChanged.
    ''' </summary>
    Private Sub chkStartform_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartform.CheckedChanged
        If chkStartform.Checked Then
            chkHowTo.Checked = False
            chkHowTo.Enabled = False
        Else
            chkHowTo.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This runs both when the score option is selected and when it is cleared. In the score branch
    ''' rbtUser is not checked, so loading the score values does not overwrite aryRange.
    ''' </summary>
    Private Sub rbtScore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtScore.CheckedChanged
        If rbtScore.Checked Then
            nudAltHigh.Value = CInt(Score.RangeAltH)
            nudAltLow.Value = CInt(Score.RangeAltL)
            nudBasHigh.Value = CInt(Score.RangeBasH)
            nudBasLow.Value = CInt(Score.RangeBasL)
            nudSopHigh.Value = CInt(Score.RangeSopH)
            nudSopLow.Value = CInt(Score.RangeSopL)
            nudTnrHigh.Value = CInt(Score.RangeTnrH)
            nudTnrLow.Value = CInt(Score.RangeTnrL)
            nudAltHigh.Enabled = False
            nudAltLow.Enabled = False
            nudBasHigh.Enabled = False
            nudBasLow.Enabled = False
            nudSopHigh.Enabled = False
            nudSopLow.Enabled = False
            nudTnrHigh.Enabled = False
            nudTnrLow.Enabled = False

        Else
            ' The warning appears only when the score has bars. The controls are then unlocked and
            ' the saved user ranges are put back.
            If Score.Bars > 0 Then MessageBox.Show(fMessage.StringWord(475), fMessage.StringDisplay(3), MessageBoxButtons.OK)
            nudAltHigh.Enabled = True
            nudAltLow.Enabled = True
            nudBasHigh.Enabled = True
            nudBasLow.Enabled = True
            nudSopHigh.Enabled = True
            nudSopLow.Enabled = True
            nudTnrHigh.Enabled = True
            nudTnrLow.Enabled = True
            nudAltHigh.Value = aryRange(0)
            nudAltLow.Value = aryRange(1)
            nudBasHigh.Value = aryRange(2)
            nudBasLow.Value = aryRange(3)
            nudSopHigh.Value = aryRange(4)
            nudSopLow.Value = aryRange(5)
            nudTnrHigh.Value = aryRange(6)
            nudTnrLow.Value = aryRange(7)
        End If
    End Sub

    Private Sub nudBasLow_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        nudBasLow.ValueChanged, _
        nudBasHigh.ValueChanged, _
        nudTnrHigh.ValueChanged, _
        nudTnrLow.ValueChanged, _
        nudAltHigh.ValueChanged, _
        nudAltLow.ValueChanged, _
        nudSopHigh.ValueChanged, _
        nudSopLow.ValueChanged
        ' sender is an Object, so Tag and Value are resolved late, at run time. The Tag picks the
        ' slot and the Decimal value is stored as an Integer. Edits are kept only while the user
        ' ranges option is selected.
        If rbtUser.Checked Then aryRange(sender.tag) = sender.value
    End Sub
End Class
