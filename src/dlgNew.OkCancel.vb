Partial Public Class dlgNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' grpChord.Enabled set here is the test btnOK_Click uses to decide whether chords are saved.
    ''' </summary>
    Private Sub chkExercises_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExercises.CheckedChanged

        Dim chkExercises As CheckBox

        chkExercises = CType(sender, CheckBox)
        If chkExercises.Checked = True Then
            rbtExeBass.Enabled = True
            rbtExeSop.Enabled = True
            nudChordAssistant.Enabled = True
            nudCorrection.Enabled = True
            lblChordAssistant.ForeColor = Color.Black
            lblCorrection.ForeColor = Color.Black
            grpChord.Enabled = True
            chkChangeKey.Enabled = True
            chkNotHarmony.Enabled = True
            chkMoreMod.Enabled = True
        Else
            rbtExeBass.Enabled = False
            rbtExeSop.Enabled = False
            nudChordAssistant.Enabled = False
            nudCorrection.Enabled = False
            lblChordAssistant.ForeColor = Color.Gray
            lblCorrection.ForeColor = Color.Gray
            grpChord.Enabled = False
            chkChangeKey.Enabled = False
            chkNotHarmony.Enabled = False
            chkMoreMod.Enabled = False
        End If

    End Sub

    Private Sub trvChord_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvChord.AfterCheck
        Dim bolNode As Boolean
        Dim ctr As Integer

        ' When the flag is set, children are left as they are. Otherwise each child's Checked
        ' assignment raises AfterCheck again, so a check cascades through every level below the
        ' clicked node.
        If bolNodeCheckAuto = False Then
            With e.Node
                bolNode = .Checked
                For ctr = 0 To .Nodes.Count - 1
                    .Nodes(ctr).Checked = bolNode
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' The dialog's OK. With Tag "New" it builds a new Score of the size, metre and key shown; with
    ''' Tag "Edit" it applies the other settings to the open exercise and keeps its size, keys and
    ''' notes. Both then load the ticked chords, write InitNew2.txt for the next New and redraw.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, OK_Button.Click

        Dim oldFile, strChord As String
        Dim sFile As Integer
        Dim fPath As System.IO.StreamWriter
        Dim ctr1, ctr2, ctr3 As Integer

        ' The score is built first, because the chords below are loaded by Score.IsMinor(0).
        If Me.Tag = "New" Then
            Score = New ScorePreset
            With Score
                .Bars = CInt(nudBars.Value)
                .TimeSignature_Upper = CShort(nudTimeUpper.Value)
                .TimeSignature_Lower = CShort(cmbTimeLower.Text)
                .Resolution = CShort(nudResolution.Value)
                .AreaCount = .Bars * .TimeSignature_Upper * .Resolution
                ReDim .Tonality(.AreaCount)
                ReDim .IsMinor(.AreaCount)
                ReDim .IsBase(.AreaCount)
                ' The inverse of dlgNew_Load's SelectedIndex = 7 + CInt(IsMinor) - Tonality.
                For ctr1 = 0 To .AreaCount
                    .IsMinor(ctr1) = rbtMinor.Checked
                    .Tonality(ctr1) = CShort(7 + CInt(rbtMinor.Checked) - cmbTonality.SelectedIndex)
                Next
                .RangeSopH = User.RangeSopH
                .RangeSopL = User.RangeSopL
                .RangeAltH = User.RangeAltH
                .RangeAltL = User.RangeAltL
                .RangeTnrH = User.RangeTnrH
                .RangeTnrL = User.RangeTnrL
                .RangeBasH = User.RangeBasH
                .RangeBasL = User.RangeBasL
                ' OpenFiles licenses a "User_" exercise up to the creator's entry level, and only in
                ' the CE edition, so the new score is licensed here in the same way.
                .EntryValue = EntryValue
                .UnLock = True
            End With
            IsLicense = (Application.ProductName = "Desk Top Harmony CE")
            User.FileNumberDefault += 1
        End If
        For ctr1 = 0 To Score.AreaCount
            Score.IsBase(ctr1) = rbtExeBass.Checked
        Next
        Score.IsExercises = chkExercises.Checked
        Score.Advice = txtAdvice.Text
        Score.CommentURL = txtURL.Text
        ' The inverse of dlgNew_Load: two digits of composer length, the composer, the copyright.
        Score.CreatorCopyright = Format(txtComposer.Text.Length, "00") & txtComposer.Text & txtCopyrighter.Text
        ScorePlus.ChangeKey = chkChangeKey.Checked
        ScorePlus.NotHarmony = chkNotHarmony.Checked
        ScorePlus.MoreModulate = chkMoreMod.Checked
        ScorePlus.InternalChange = chkInternalChange.Checked
        ' Packed as OpenFiles unpacks them: one digit per flag, 1 on and 2 off, at string positions
        ' 8, 7, 6 and 5, and 2 in the five leading digits so the value always has nine digits.
        Score.IntBoolean1 = 222220000 + (CInt(chkChangeKey.Checked) + 2) + (CInt(chkNotHarmony.Checked) + 2) * 10 +
            (CInt(chkMoreMod.Checked) + 2) * 100 + (CInt(chkInternalChange.Checked) + 2) * 1000

        ' grpChord is enabled only while exercises are checked. Otherwise the chord collection and
        ' both levels on Score are left unchanged.
        If grpChord.Enabled = True Then
            cChord.InitChordCollection(0)
            With trvChord
                For ctr1 = 0 To .Nodes.Count - 1
                    For ctr2 = 0 To .Nodes(ctr1).Nodes.Count - 1
                        ' Only third-level nodes carry chords. Checked parents with no checked
                        ' leaves load nothing.
                        For ctr3 = 0 To .Nodes(ctr1).Nodes(ctr2).Nodes.Count - 1
                            strChord = CStr(.Nodes(ctr1).Nodes(ctr2).Nodes(ctr3).Tag)
                            If .Nodes(ctr1).Nodes(ctr2).Nodes(ctr3).Checked = True And
                                strChord <> "" Then
                                ' In a minor key the chord number is offset by 1000, so Tag "5"
                                ' loads as 1005. Tag must hold an integer string or CInt throws.
                                If Score.IsMinor(0) = True Then
                                    cChord.Load(CInt(strChord) + 1000, 1)
                                Else
                                    cChord.Load(CInt(strChord), 1)
                                End If
                                ' Both the plain and the +1000 form are loaded with 0 whatever the
                                ' key, after the one selected form is loaded with 1.
                                cChord.Load(CInt(strChord) + 1000, 0)       'Don't pass a valid selection
                                cChord.Load(CInt(strChord), 0)
                            End If
                        Next
                    Next
                Next
            End With
            Score.ChordAssistant = CShort(nudChordAssistant.Value)
            Score.CorrectionLevel = CShort(nudCorrection.Value)
        End If

        With frmBase.FreezeToolStripBtn
            .Image = My.Resources.btnUnFreeze1
            .ToolTipText = fMessage.StringWord(113)
            .Tag = "unFreeze"
            .Checked = True
        End With
        Call frmBase.EditNewToolStripButtons(True)

        ' dlgNew_Load strips this prefix again, and OpenFiles licenses "User_" files by EntryValue.
        Score.ID = "User_" & txtID.Text
        Score.IsSample = chkSample.Checked
        Score.Title = txtTitle.Text
        Score.Copyright = txtCopyright.Text

        'Save Score Setting in a temp file
        sFile = FreeFile()
        oldFile = System.Windows.Forms.Application.CommonAppDataPath & "\OldFileChange.txt"
        ' False overwrites any earlier file, so only the latest settings are kept.
        fPath = New System.IO.StreamWriter(oldFile, False, System.Text.Encoding.Default)

        'This file is used to check if changes were made after the last save action
        With fPath
            'Write program setting
            .WriteLine(txtCopyright.Text)
            .WriteLine(txtID.Text)

            With trvChord
                For ctr1 = 0 To .Nodes.Count - 1
                    fPath.WriteLine(CInt(.Nodes(ctr1).Checked))
                    For ctr2 = 0 To .Nodes(ctr1).Nodes.Count - 1
                        fPath.WriteLine(CInt(.Nodes(ctr1).Nodes(ctr2).Checked))
                        For ctr3 = 0 To .Nodes(ctr1).Nodes(ctr2).Nodes.Count - 1
                            fPath.WriteLine(CInt(.Nodes(ctr1).Nodes(ctr2).Nodes(ctr3).Checked))
                        Next
                    Next
                Next
            End With

            .Close()
        End With

        ' The next New starts from these settings: one value a line, in the order dlgNew_Load
        ' reads them. The shown tree goes into its slot first (slot 1 major, slot 0 minor).
        If rbtMajor.Checked Then NodesSetCollection(1) Else NodesSetCollection(0)
        fPath = New System.IO.StreamWriter(Application.UserAppDataPath & "\InitNew2.txt", False, System.Text.Encoding.Default)
        With fPath
            .WriteLine(nudBars.Value)
            .WriteLine(nudTimeUpper.Value)
            .WriteLine(cmbTimeLower.SelectedIndex)
            .WriteLine(nudResolution.Value)
            .WriteLine(rbtMinor.Checked)
            .WriteLine(cmbTonality.SelectedIndex)
            .WriteLine(chkExercises.Checked)
            .WriteLine(rbtExeBass.Checked)
            .WriteLine(nudChordAssistant.Value)
            .WriteLine(nudCorrection.Value)
            .WriteLine(txtCopyright.Text)
            .WriteLine(txtID.Text)
            .WriteLine(txtURL.Text)
            .WriteLine(txtAdvice.Text)
            .WriteLine(txtComposer.Text)
            .WriteLine(txtCopyrighter.Text)
            .WriteLine()
            .WriteLine()
            .WriteLine(chkSample.Checked)
            .WriteLine(chkChangeKey.Checked)
            .WriteLine(chkNotHarmony.Checked)
            .WriteLine(chkMoreMod.Checked)
            For ctr1 = 1 To 6
                .WriteLine(chkInternalChange.Checked)
            Next
            For ctr1 = 0 To 1
                .WriteLine(ColTreeViewCheck(ctr1).Count)
                For Each objCheck As Object In ColTreeViewCheck(ctr1)
                    .WriteLine(objCheck)
                Next
            Next
            .Close()
        End With

        ' The chord pane shows the chords just loaded. Only a new score is laid out again; Edit
        ' keeps the score's areas and its notes.
        Score_Initialize(fChord.picChord, False)
        If Me.Tag = "New" Then
            Score_Initialize(fMain.picScore, True)
            frmBase.Control_Lock(0)
            frmBase.lblTitle.Text = Score.Title
        End If
        Call SetEdit(True)
        ' DialogResult is set before Close so the caller sees OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
        fMain.Select()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' The score is left as it was.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub txtAdvice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdvice.TextChanged

        ' Non-numeric text leaves the previous advice on the label.
        If IsNumeric(txtAdvice.Text) = True Then
            lblAdvice.Text = fMessage.Advice(CInt(txtAdvice.Text))
        End If
    End Sub

    Private Sub cmbTimeLower_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTimeLower.SelectedIndexChanged

        Dim maxCount As Int16
        ' Index 2 caps the resolution at 1. Every other choice allows 1 or 2.
        If cmbTimeLower.SelectedIndex = 2 Then
            maxCount = 1
        Else
            maxCount = 2
        End If
        ' Maximum is set before Minimum. NumericUpDown pulls a current value above the new maximum
        ' down to it.
        nudResolution.Maximum = maxCount
        nudResolution.Minimum = 1

    End Sub

    Private Sub btnHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHide.Click

        Dim ctr As Integer

        With Me
            If grpProduct.Visible = False Then
                ' The form grows in 5-pixel steps up to 160 pixels above MeHeight. The group is
                ' shown only after growing and hidden before shrinking, so it never shows in a
                ' half-sized form.
                For ctr = MeHeight To MeHeight + 160 Step 5
                    .Height = ctr
                Next
                grpProduct.Visible = True
            Else
                grpProduct.Visible = False
                ' Shrinks from whatever height the form has now back to MeHeight.
                For ctr = .Height To MeHeight Step -5
                    .Height = ctr
                Next
            End If
        End With

    End Sub

    Private Sub txtCopyright_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCopyright.GotFocus
        ' The notice appears at most once per dialog instance, and only when the box already holds
        ' text.
        If txtCopyright.Text <> "" And CopyrightMessage = False Then
            CopyrightMessage = True
            MessageBox.Show(fMessage.StringWord(461),
                            fMessage.StringDisplay(64),
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub lnkWhatsID_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWhatsID.LinkClicked

        MessageBox.Show(fMessage.StringWord(482),
                            fMessage.StringDisplay(64),
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub chkChangeKey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChangeKey.CheckedChanged

        If chkChangeKey.Checked = True Then
            chkMoreMod.Enabled = True
        Else
            chkMoreMod.Enabled = False
        End If

    End Sub

End Class
