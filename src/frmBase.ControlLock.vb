' Switches the main form's menus, toolbar buttons and child-form controls between locked and
' unlocked states, and manages keyboard note entry by choosing a voice and an insert area. The
' parameterless Voice_Select reads the voice kept in fIndicator.lblVoice.Tag and finds an area for
' it through GetSpaceArea. It then passes a 1-based area to the public Voice_Select, which shows
' the voice on the indicator and, in keyboard mode, moves CurInsertArea. FinishKeyPress undoes
' that state by clearing CurInsertArea, redrawing the area it held and emptying the indicator. On
' closing, the form writes its flags into My.Settings.CheckValue and then calls SaveConfig, which
' saves the settings and writes the User record to User2.cfg.
Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

#Region "Functions"
    ''' <summary>
    ''' A flag above 1 disables every listed control, including each item in collblPos,
    ''' colChordLabel and colIOPanel. Any other value enables the shared set at the end. A flag of 0
    ''' also enables the file, exercise and play items, while 1 or a negative value instead
    ''' re-enables the collection items. So unlocking with 0 after a lock with 2 leaves the
    ''' collection items disabled.
    ''' </summary>
    Public Sub Control_Lock(ByVal flag As Int16)
        Dim i As Integer

        If flag > 1 Then
            FileToolStripMenuItem.Enabled = False
            EditToolStripMenuItem.Enabled = False
            ToolTToolStripMenuItem.Enabled = False
            HelpHToolStripMenuItem.Enabled = False

            ToolStripbtnNew.Enabled = False
            ToolStripButtonOpen.Enabled = False
            SaveToolStripButton.Enabled = False
            ToolStripButtonPrint.Enabled = False
            ToolStripbtnCorrect.Enabled = False

            TieToolStripButton.Enabled = False
            SharpToolStripButton.Enabled = False
            FlatToolStripButton.Enabled = False
            BassToolStripButton.Enabled = False
            TenorToolStripButton.Enabled = False
            AltoToolStripButton.Enabled = False
            SopranoToolStripButton.Enabled = False
            KeyStartToolStripButton.Enabled = False
            NaviToolStripBtn.Enabled = False
            HowToToolStripButton.Enabled = False
            FreezeToolStripBtn.Enabled = False
            CompleteToolStripBtn.Enabled = False

            fControl.pnlTempo.Enabled = False
            fControl.pnlInstruments.Enabled = False
            fControl.pnlSolo.Enabled = False

            fChord.ToolStripbtnPlay.Enabled = False

            MonitorToolStripButton.Enabled = False
            KeepPitchToolStripButton.Enabled = False

            RestMenuItem.Enabled = False

            fChord.Enabled = False
            ' Each loop runs from 1 To Count, so an empty collection is simply skipped.
            For i = 1 To collblPos.Count
                Dim c1 As Label = collblPos.Item(i)

                c1.Enabled = False
            Next

            For i = 1 To colChordLabel.Count
                Dim c2 As ChordLabel = colChordLabel.Item(i)

                c2.Enabled = False
            Next

            For i = 1 To colIOPanel.Count
                Dim pan As Panel = colIOPanel.Item(i)

                pan.Enabled = False
            Next

        Else
            ' Flag 0 also enables the file-menu entries and play controls, which the lock branch
            ' never disables.
            If flag = 0 Then
                ToolStripMenuItemNew.Enabled = True
                ToolStripMenuItemOpen.Enabled = True
                ToolStripMenuItemSave.Enabled = True
                ToolStripMenuItemSaveAs.Enabled = True
                ToolStripMenuPageSetUp.Enabled = True
                ToolStripMenuItemPrint.Enabled = True
                ExercisesMenuItem.Enabled = True
                CorrectMenuItem.Enabled = True
                ChordMenuItem.Enabled = True

                PlayPToolStripMenuItem.Enabled = True
                ToolStripBtnPlay.Enabled = True
                ToolStripBtnStop.Enabled = True
                ToolStripBtnPause.Enabled = True
                ToolStripBtnPlayTop.Enabled = True

            Else
                For i = 1 To collblPos.Count
                    Dim c1 As Label = collblPos.Item(i)

                    c1.Enabled = True
                Next

                For i = 1 To colChordLabel.Count
                    Dim c2 As ChordLabel = colChordLabel.Item(i)

                    c2.Enabled = True
                Next

                For i = 1 To colIOPanel.Count
                    Dim pan As Panel = colIOPanel.Item(i)

                    pan.Enabled = True
                Next
            End If

            FileToolStripMenuItem.Enabled = True
            EditToolStripMenuItem.Enabled = True
            ToolTToolStripMenuItem.Enabled = True
            HelpHToolStripMenuItem.Enabled = True

            ToolStripbtnNew.Enabled = True
            ToolStripButtonOpen.Enabled = True
            SaveToolStripButton.Enabled = True
            ToolStripButtonPrint.Enabled = True
            ToolStripbtnCorrect.Enabled = True

            TieToolStripButton.Enabled = True
            SharpToolStripButton.Enabled = True
            FlatToolStripButton.Enabled = True
            BassToolStripButton.Enabled = True
            TenorToolStripButton.Enabled = True
            AltoToolStripButton.Enabled = True
            SopranoToolStripButton.Enabled = True
            KeyStartToolStripButton.Enabled = True
            NaviToolStripBtn.Enabled = True
            HowToToolStripButton.Enabled = True
            FreezeToolStripBtn.Enabled = True
            CompleteToolStripBtn.Enabled = True

            fControl.pnlTempo.Enabled = True
            fControl.pnlInstruments.Enabled = True
            fControl.pnlSolo.Enabled = True

            fChord.ToolStripbtnPlay.Enabled = True

            MonitorToolStripButton.Enabled = True
            KeepPitchToolStripButton.Enabled = True

            fChord.Enabled = True

            RestMenuItem.Enabled = True
        End If
    End Sub

    Public Sub FinishKeyPress(ByVal ButtonFinish As Boolean)
        Dim tt As Integer

        ' CurInsertArea is reset before Area_ReDraw is called, so the old area tt is redrawn with
        ' no insert area active.
        If CurInsertArea > 0 Then
            tt = CurInsertArea
            CurInsertArea = 0
            fMain.Area_ReDraw(tt)
        End If

        fIndicator.lblVoice.Text = ""
        ' Tag goes back to 0, which the parameterless Voice_Select later reads as "0" and treats
        ' as no voice chosen.
        fIndicator.lblVoice.Tag = 0
        fIndicator.lblVoice.Visible = False

        ' Only a finish from the button or menu clears the keyboard check marks. The public
        ' Voice_Select passes False, so keyboard mode stays on while the voice changes.
        If ButtonFinish Then
            KeyboardKToolStripMenuItem.Checked = False
            KeyStartToolStripButton.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' A positive voice on the indicator is tried with GetSpaceArea(Voice, False) and then with
    ''' True. If neither gives an area, a message names the voice and nothing changes. A voice of 0
    ''' or less makes it scan the voices for the first one with an area.
    ''' </summary>
    Private Sub Voice_Select()
        Dim a1 As Short
        Dim area As Integer
        Dim Voice As Short
        Dim c1 As String
        Dim i As Integer

        c1 = fIndicator.lblVoice.Tag

        If c1 <> "" Then
            Voice = CShort(c1)

            If Voice > 0 Then
                area = GetSpaceArea(Voice, False)
                If area < 0 Then
                    area = GetSpaceArea(Voice, True)
                    If area < 0 Then
                        Message(fMessage.StringWord(Voice + 103) & " " & fMessage.StringWord(488), Color.Black, True)
                        Exit Sub
                    End If
                End If

                ' The area is passed as area + 1 because the public Voice_Select takes a 1-based
                ' area and subtracts 1 again.
                Voice_Select(Voice, area + 1)
            Else
                If Score.IsBase(0) Then
                    a1 = -1
                Else
                    a1 = 1
                End If

                If FreezeToolStripBtn.Visible Then
                    Voice = (CInt(Score.IsBase(0)) + 1) * 3 + 1
                Else
                    Voice = CInt(Score.IsBase(0)) * -3 + 1
                End If

                ' CInt(True) is -1, so with IsBase(0) True the loop runs from 4 down to 1, or over
                ' voice 1 alone when FreezeToolStripBtn is visible. With False it runs from 1 up
                ' to 4, or over voice 4 alone. The first voice with an area wins.
                For i = Voice To (CInt(Score.IsBase(0)) + 1) * 3 + 1 Step a1
                    area = GetSpaceArea(CShort(i), False)
                    If area < 0 Then
                        area = GetSpaceArea(CShort(i), True)
                    End If
                    If area >= 0 Then
                        area += 1
                        Voice = CShort(i)
                        Exit For
                    End If
                Next

                ' When no voice had an area, area is still negative from the last try, so keyboard
                ' entry is ended and its check marks cleared.
                If area < 0 Then
                    Message(fMessage.StringWord(489), Color.Black, True)
                    FinishKeyPress(True)
                Else
                    Voice_Select(Voice, area)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when keyboard mode is on and the voice was taken. Failing the licence or
    ''' playing check, a nonzero FixVoicesAll result, the refused voice and a cleared keyboard check
    ''' all return False.
    ''' </summary>
    Public Function Voice_Select(ByVal Voice As Short, ByVal Area As Integer) As Boolean
        Dim Temp As Integer
        Dim ChordIsChoose As Integer
        Dim lblk As Label

        If IsLicense And (fIndicator.lblPlay.Visible = False) Then
            Temp = FixVoicesAll(Voice)
            If Temp = 0 Then
                ' Voice 1 when IsBase(0) is True, or voice 4 otherwise, is refused while
                ' FreezeToolStripBtn is hidden.
                If (Voice = (CInt(Score.IsBase(0)) + 1) * 3 + 1) And (FreezeToolStripBtn.Visible = False) Then
                    Exit Function
                End If

                ' Passing False clears the previous insert area and the indicator but keeps the
                ' keyboard check marks.
                Call FinishKeyPress(False)
                lblk = fIndicator.lblVoice
                lblk.Text = fMessage.StringWord(Voice + 103)
                lblk.Visible = True
                lblk.Tag = Voice
                lblk = Nothing

                If KeyboardKToolStripMenuItem.Checked Then
                    If Area > 0 Then
                        ChordIsChoose = Area - 1
                    ElseIf CurInsertArea > 0 Then
                        ChordIsChoose = CurInsertArea - 1
                    Else
                        ChordIsChoose = 0
                    End If

                    ' CurInsertArea is first set to the area before the target, or 0 when no area
                    ' was given, and then fMain.NextArea(False) is called. A positive result
                    ' becomes the insert area; otherwise Area - 1 remains. For Area 3, NextArea is
                    ' called with CurInsertArea at 2.
                    CurInsertArea = ChordIsChoose
                    ChordIsChoose = fMain.NextArea(False)

                    If ChordIsChoose > 0 Then
                        CurInsertArea = ChordIsChoose
                    End If

                    Return True
                End If
            Else
                Return False
            End If
        End If
    End Function

    Public Sub SaveConfig()
        Dim filenum As Integer
        Dim CheckConfigFile As String

        filenum = FreeFile()
        Try
            CheckConfigFile = ""
            ' CShort turns True into -1, so a True flag is stored as "1" and False as "2".
            CheckConfigFile &= CStr(CShort(UserPlus.MonitorOn) + 2)
            My.Settings.Save()
            ' StrBoolean2 is set before FilePut, so the record written to disk carries it.
            User.StrBoolean2 = CheckConfigFile
            CheckConfigFile = Application.UserAppDataPath & "\" & "User2.cfg"
            ' The whole User record is written in binary to User2.cfg in the user's application
            ' data folder. The Finally closes the file number whether the write succeeds or fails.
            FileOpen(filenum, CheckConfigFile, OpenMode.Binary, OpenAccess.Write, OpenShare.Shared)
            FilePut(filenum, User)
        Catch e As Exception
            ' Any failure in saving settings or writing the file is reported in a message box
            ' rather than stopping the form from closing.
            MessageBox.Show(e.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            FileClose(filenum)
        End Try
    End Sub
#End Region

    Private Sub frmBase_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim CheckConfigFile As String

        ' A False from SaveCheck cancels the close, so nothing below runs and no settings are
        ' written.
        If SaveCheck() = False Then
            e.Cancel = True
            Exit Sub
        End If

        ' Each flag gives "1" for True and "0" for False, replacing the first three characters of
        ' CheckValue. For example, True, False, True with "000xyz" gives "101xyz". Mono's Save writes
        ' a setting that was never touched as empty, so CheckValue is padded to its default length.
        CheckConfigFile = (CInt(User.NoStartUp) * -1) & (CInt(User.FileOpened) * -1) & (CInt(User.NoHowToDisplay) * -1) _
            & My.Settings.CheckValue.PadRight(14, "0"c).Substring(3)
        ' CheckValue is assigned before SaveConfig because SaveConfig calls My.Settings.Save,
        ' which persists it.
        My.Settings.CheckValue = CheckConfigFile
        SaveConfig()

        ' flagGraphics is released only once the close is going ahead.
        flagGraphics.Dispose()
    End Sub
End Class
