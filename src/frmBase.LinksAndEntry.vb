' Handles the main form's link, website, navigator and registration clicks, moves license state
' between My.Settings and the current user's registry, relocates old exercise answer folders, and
' leaves edit mode by reloading the score. The registration dialog frmRegist is opened from
' several places and is told what to do only through its Tag: a mode word, nothing, or a
' query-string fragment of license keys built by Update_CheckEntry. Entry_to_Redistry and
' Entry_to_Settings mirror each other: one copies each license and entry setting pair into
' registry values under a per-edition key, and the other reads the same value names back, so a
' value name changed in one must change in the other. Each picks its branch from
' My.Application.Info.ProductName and does nothing for an unrecognized name.
Imports System.Math
Imports System.Object
Imports DeskTopHarmony2._00.clsScore
Imports DeskTopHarmony2._00.clsNotes
Imports DeskTopHarmony2._00.clsGetZuixing

Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

#Region "メニューBar"
    ''' <summary>
    ''' Routes a click on lblLink by its Tag. With 0, a licensed user gets the comment page and
    ''' anyone else gets the registration dialog with no mode. With 1 or 2, the dialog opens in
    ''' "User" or "Get" mode. Tag is read late-bound from sender, and any other value does nothing
    ''' but the reset at the end.
    ''' </summary>
    Private Sub lblLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles lblLink.Click

        Dim frmR1 As New frmRegist
        Select Case sender.Tag
            Case 0
                If IsLicense Then
                    Dim myProcess As New System.Diagnostics.Process()
                    ' Drops the first 33 characters of Score.CommentURL and appends the rest after
                    ' the site base and language folder. A CommentURL shorter than 33 characters
                    ' makes Substring throw here, before the Try below.
                    Dim command As String = Score.CommentURL.Substring(33)
                    Dim str1 As String = "http://www.music-lessons.example/wasei" + LangFolder(1) + command
                    ' The desktop's opener, xdg-open, opens the web address in the default browser.
                    ' Any failure is shown in the message box instead of being thrown.
                    myProcess.StartInfo.FileName = "xdg-open"
                    myProcess.StartInfo.Arguments = str1
                    myProcess.StartInfo.CreateNoWindow = True
                    Try
                        myProcess.Start()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, fMessage.StringWord(301), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Try
                    ' Disposing only releases this Process object; the browser started by the
                    ' opener keeps running.
                    myProcess.Dispose()
                Else
                    frmR1.ShowDialog()
                End If
            Case 1
                frmR1.Tag = "User"
                frmR1.ShowDialog()

            Case 2
                frmR1.Tag = "Get"
                frmR1.ShowDialog()
        End Select
        ' Resetting Tag to 0 after every click means a Tag set before a click applies to that
        ' click only, and the next plain click falls back to the link behavior.
        lblLink.Tag = 0
    End Sub
    ''' <summary>
    ''' Builds the language-specific index page address and hands it to WebSiteOpen.
    ''' </summary>
    Private Sub DeskTopHarmonySiteDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeskTopHarmonySiteDToolStripMenuItem.Click
        Dim STRU As String = "http://www.chord-trainer.example" + LangFolder(1) + "/index.html"
        Call WebSiteOpen(STRU)
    End Sub
    ''' <summary>
    ''' Uses the same launch pattern as the licensed branch of lblLink_Click, but always opens the
    ''' fixed page and makes no license check.
    ''' </summary>
    Private Sub HarmonySiteHToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HarmonySiteHToolStripMenuItem.Click
        Dim myProcess As New System.Diagnostics.Process()
        Dim str1 As String = "http://www.music-lessons.example/wasei" + LangFolder(1) + "/wasei.html"
        myProcess.StartInfo.FileName = "xdg-open"
        myProcess.StartInfo.Arguments = str1
        myProcess.StartInfo.CreateNoWindow = True
        Try
            myProcess.Start()
        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringWord(301), _
                            MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
        myProcess.Dispose()
    End Sub
    ''' <summary>
    ''' One handler serves both the menu item and the toolbar button, and the navigator is shown
    ''' modally, owned by this form.
    ''' </summary>
    Private Sub NaviToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NaviToolStripMenuItem.Click, NaviToolStripBtn.Click
        Dim F As New frmNavi
        F.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Opens the registration dialog in "Delete" mode; Entry_to_Redistry separately treats an entry
    ''' setting of "Delete" as a state to copy into the registry.
    ''' </summary>
    Private Sub RemoveLicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveLicenseToolStripMenuItem.Click
        Dim frmR1 As New frmRegist
        frmR1.Tag = "Delete"
        frmR1.ShowDialog()
    End Sub

#End Region
#Region "計算"
    ''' <summary>
    ''' Collects a query-string fragment holding the license of each Vol1 edition whose entry
    ''' setting equals its own marker string. For example, if only the PRO and EX markers match,
    ''' strKEY becomes "&amp;d2=" + the PRO license + "&amp;d3=" + the EX license. A non-empty
    ''' result clears the status message and opens the registration dialog with the fragment as its
    ''' Tag; with no match the dialog is not opened.
    ''' </summary>
    Private Sub Update_CheckEntry()
        Dim strKEY As String = ""
        With My.Settings

            If .Vol1STDEntry = "OKEDAWAY" Then
                ' Plain assignment works here because this is the first piece added to the empty
                ' string.
                strKEY = "&d1=" + .Vol1STDLicense
            End If
            If .Vol1PROEntry = "NGROWING" Then
                strKEY += "&d2=" + .Vol1PROLicense
            End If
            If .Vol1EXEntry = "WNANDOUT" Then
                strKEY += "&d3=" + .Vol1EXLicense
            End If
        End With
        If Not strKEY = "" Then
            Message("", Color.Black, False)
            Dim frmR1 As New frmRegist
            frmR1.Tag = strKEY
            frmR1.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Moves each Answer folder of the old Vol1 exercise tree to the same relative path under Vol9,
    ''' then deletes the old tree; nothing happens if the Vol1 exercise folder is absent.
    ''' </summary>
    Private Sub MovingEX_Folder()
        Dim DocDirectory As String = DocFolderPath + "\Exercises\Vol1\03_EX"
        Dim DocDirectoryVOL9 As String = DocFolderPath + "\Exercises\Vol9\01_EX"
        Dim folder() As String
        Dim answerDirectory As String
        Dim answerDirectoryVOL9 As String
        Dim cnt As Integer
        Try
            If My.Computer.FileSystem.DirectoryExists(DocDirectory) Then
                ' Indices 0 to 8 are the leaf exercise folders that may hold an Answer folder, and
                ' 9 to 11 are their stage parents. The parents are listed last so the deletions
                ' run children before parents.
                folder = {"\01_Sample", _
                          "\02_Stage1\01_b01", _
                          "\02_Stage1\02_b02", _
                          "\02_Stage1\03_b03", _
                          "\03_Stage2\01_s01", _
                          "\03_Stage2\02_s02", _
                          "\03_Stage2\03_s03", _
                          "\04_Stage3\01_b04", _
                          "\04_Stage3\02_s04", _
                          "\02_Stage1", _
                          "\03_Stage2", _
                          "\04_Stage3"}

                ' Moving must finish before the delete loop, which removes everything left under
                ' these folders, including any Answer folder that was not moved.
                For cnt = 0 To 8
                    answerDirectory = DocDirectory + folder(cnt) + "\Answer"
                    answerDirectoryVOL9 = DocDirectoryVOL9 + folder(cnt) + "\Answer"
                    If My.Computer.FileSystem.DirectoryExists(answerDirectory) Then
                        ' Without an overwrite argument, an Answer folder that already exists at
                        ' the Vol9 path makes this move throw, which ends the whole method in the
                        ' catch.
                        My.Computer.FileSystem.MoveDirectory(answerDirectory, answerDirectoryVOL9)
                    End If
                Next
                ' Every listed folder must exist. Deleting a missing one throws, so the remaining
                ' folders and the root are skipped and only the message is shown.
                For cnt = 0 To 11
                    My.Computer.FileSystem.DeleteDirectory(DocDirectory + folder(cnt), _
                     Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                Next
                ' Removes the Vol1 exercise root itself, together with anything under it that the
                ' list does not name.
                My.Computer.FileSystem.DeleteDirectory(DocDirectory, _
                       Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies each license and entry setting pair into registry values under the current user's key
    ''' for the running edition. A pair is written only when its license passes IsLicensekey and
    ''' either IsEntry accepts the slot code or the entry is "Delete". Because Or does not
    ''' short-circuit, IsEntry runs even when the entry is "Delete". The first branch has five slots
    ''' (Vol1 STD, PRO and EX; Vol2 STD and PRO), the second has five and the third has four.
    ''' </summary>
    Public Sub Entry_to_Redistry()
        Dim vol1 As String
        Dim vol2 As String
        Dim CE As String
        Dim LE As String
        Dim STR1 As String
        Dim STR2 As String
        With My.Settings

            If My.Application.Info.ProductName = "Desk Top Harmony 2" Then
                STR1 = "HKEY_CURRENT_USER\Software\EvdeMex\DeskTopHarmony2"
                ' Both subkeys are created up front, even when no slot in them gets written.
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\EvdeMex\DeskTopHarmony2\Vol1")
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\EvdeMex\DeskTopHarmony2\Vol2")
                If IsLicensekey(.Vol1STDLicense) Then
                    If IsEntry("STD1") Or (.Vol1STDEntry = "Delete") Then
                        vol1 = STR1 + "\Vol1"
                        My.Computer.Registry.SetValue(vol1, "STDLicense", .Vol1STDLicense)
                        My.Computer.Registry.SetValue(vol1, "STDEntry", .Vol1STDEntry)
                    End If
                End If
                If IsLicensekey(.Vol1PROLicense) Then
                    If IsEntry("PRO1") Or (.Vol1PROEntry = "Delete") Then
                        vol1 = STR1 + "\Vol1"
                        My.Computer.Registry.SetValue(vol1, "PROLicense", .Vol1PROLicense)
                        My.Computer.Registry.SetValue(vol1, "PROEntry", .Vol1PROEntry)
                    End If
                End If

                If IsLicensekey(.Vol1EXLicense) Then
                    If IsEntry("EX1") Or (.Vol1EXEntry = "Delete") Then
                        vol1 = STR1 + "\Vol1"
                        My.Computer.Registry.SetValue(vol1, "EXLicense", .Vol1EXLicense)
                        My.Computer.Registry.SetValue(vol1, "EXEntry", .Vol1EXEntry)
                    End If
                End If
                ' Vol2 has only STD and PRO slots, with no EX pair, and Entry_to_Settings reads
                ' back the same two.
                If IsLicensekey(.Vol2STDLicense) Then
                    If IsEntry("STD2") Or (.Vol2STDEntry = "Delete") Then
                        vol2 = STR1 + "\Vol2"
                        My.Computer.Registry.SetValue(vol2, "STDLicense", .Vol2STDLicense)
                        My.Computer.Registry.SetValue(vol2, "STDEntry", .Vol2STDEntry)

                    End If
                End If
                If IsLicensekey(.Vol2PROLicense) Then
                    If IsEntry("PRO2") Or (.Vol2PROEntry = "Delete") Then
                        vol2 = STR1 + "\Vol2"
                        My.Computer.Registry.SetValue(vol2, "PROLicense", .Vol2PROLicense)
                        My.Computer.Registry.SetValue(vol2, "PROEntry", .Vol2PROEntry)
                    End If
                End If

            ElseIf My.Application.Info.ProductName = "Desk Top Harmony CE" Then
                STR1 = "HKEY_CURRENT_USER\Software\EvdeMex\DeskTopHarmonyCE"
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\EvdeMex\DeskTopHarmonyCE\Light")
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\EvdeMex\DeskTopHarmonyCE\CE")
                ' In this branch the setting names (CEL01, CE01 and so on) differ from the
                ' registry value names (L1License, 01License and so on). The two Light slots go to
                ' the Light subkey and the three others to the CE subkey.
                If IsLicensekey(.CEL01License) Then
                    If IsEntry("CEL1") Or (.CEL01Entry = "Delete") Then
                        CE = STR1 + "\Light"
                        My.Computer.Registry.SetValue(CE, "L1License", .CEL01License)
                        My.Computer.Registry.SetValue(CE, "L1Entry", .CEL01Entry)
                    End If
                End If
                If IsLicensekey(.CEL02License) Then
                    If IsEntry("CEL2") Or (.CEL02Entry = "Delete") Then
                        CE = STR1 + "\Light"
                        My.Computer.Registry.SetValue(CE, "L2License", .CEL02License)
                        My.Computer.Registry.SetValue(CE, "L2Entry", .CEL02Entry)
                    End If
                End If
                If IsLicensekey(.CE01License) Then
                    If IsEntry("CE01") Or (.CE01Entry = "Delete") Then
                        CE = STR1 + "\CE"
                        My.Computer.Registry.SetValue(CE, "01License", .CE01License)
                        My.Computer.Registry.SetValue(CE, "01Entry", .CE01Entry)
                    End If
                End If
                If IsLicensekey(.CE02License) Then
                    If IsEntry("CE02") Or (.CE02Entry = "Delete") Then
                        CE = STR1 + "\CE"
                        My.Computer.Registry.SetValue(CE, "02License", .CE02License)
                        My.Computer.Registry.SetValue(CE, "02Entry", .CE02Entry)
                    End If
                End If
                If IsLicensekey(.CE03License) Then
                    If IsEntry("CE03") Or (.CE03Entry = "Delete") Then
                        CE = STR1 + "\CE"
                        My.Computer.Registry.SetValue(CE, "03License", .CE03License)
                        My.Computer.Registry.SetValue(CE, "03Entry", .CE03Entry)
                    End If
                End If

            ElseIf My.Application.Info.ProductName = "Desk Top Harmony LE" Then
                STR2 = "HKEY_CURRENT_USER\Software\EvdeMex\DeskTopHarmonyLE"
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\EvdeMex\DeskTopHarmonyLE\LE")
                If IsLicensekey(.LE01License) Then
                    If IsEntry("LE01") Or (.LE01Entry = "Delete") Then
                        LE = STR2 + "\LE"
                        My.Computer.Registry.SetValue(LE, "01License", .LE01License)
                        My.Computer.Registry.SetValue(LE, "01Entry", .LE01Entry)
                    End If
                End If
                If IsLicensekey(.LE02License) Then
                    If IsEntry("LE02") Or (.LE02Entry = "Delete") Then
                        LE = STR2 + "\LE"
                        My.Computer.Registry.SetValue(LE, "02License", .LE02License)
                        My.Computer.Registry.SetValue(LE, "02Entry", .LE02Entry)
                    End If
                End If
                If IsLicensekey(.LE03License) Then
                    If IsEntry("LE03") Or (.LE03Entry = "Delete") Then
                        LE = STR2 + "\LE"
                        My.Computer.Registry.SetValue(LE, "03License", .LE03License)
                        My.Computer.Registry.SetValue(LE, "03Entry", .LE03Entry)
                    End If
                End If
                ' The PL01 slot shares the LE subkey with the numbered slots, so its value names
                ' carry the PL01 prefix to stay distinct from 01License and 01Entry.
                If IsLicensekey(.PL01License) Then
                    If IsEntry("PL01") Or (.PL01Entry = "Delete") Then
                        LE = STR2 + "\LE"
                        My.Computer.Registry.SetValue(LE, "PL01License", .PL01License)
                        My.Computer.Registry.SetValue(LE, "PL01Entry", .PL01Entry)
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' For each slot of the running edition, reads the license and entry values and overwrites both
    ''' settings only when the stored license passes IsLicensekey. A missing or rejected value
    ''' therefore leaves the current settings untouched, while the entry value is copied with no
    ''' check of its own.
    ''' </summary>
    Private Sub Entry_to_Settings()
        '
        'Use Registry to Settings
        '
        Dim vol1 As String
        Dim vol2 As String
        Dim CE As String
        Dim LE As String
        Dim KEY1 As String
        Dim KEY2 As String
        Dim STR1 As String
        Dim STR2 As String
        With My.Settings
            If My.Application.Info.ProductName = "Desk Top Harmony 2" Then
                STR1 = "HKEY_CURRENT_USER\Software\EvdeMex\DeskTopHarmony2"
                vol1 = STR1 + "\Vol1"
                ' GetValue returns the "" default when the value is missing, but Nothing when the
                ' key path itself does not exist, so KEY1 can be Nothing when the edition's subkey
                ' is absent.
                KEY1 = CStr(My.Computer.Registry.GetValue(vol1, "STDLicense", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(vol1, "STDEntry", ""))
                If IsLicensekey(KEY1) Then
                    .Vol1STDEntry = KEY2
                    .Vol1STDLicense = KEY1
                End If
                KEY1 = CStr(My.Computer.Registry.GetValue(vol1, "PROLicense", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(vol1, "PROEntry", ""))
                If IsLicensekey(KEY1) Then
                    .Vol1PROEntry = KEY2
                    .Vol1PROLicense = KEY1
                End If
                KEY1 = CStr(My.Computer.Registry.GetValue(vol1, "EXLicense", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(vol1, "EXEntry", ""))
                If IsLicensekey(KEY1) Then
                    .Vol1EXEntry = KEY2
                    .Vol1EXLicense = KEY1
                End If
                vol2 = STR1 + "\Vol2"
                KEY1 = CStr(My.Computer.Registry.GetValue(vol2, "STDLicense", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(vol2, "STDEntry", ""))
                If IsLicensekey(KEY1) Then
                    .Vol2STDEntry = KEY2
                    .Vol2STDLicense = KEY1
                End If
                KEY1 = CStr(My.Computer.Registry.GetValue(vol2, "PROLicense", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(vol2, "PROEntry", ""))
                If IsLicensekey(KEY1) Then
                    .Vol2PROEntry = KEY2
                    .Vol2PROLicense = KEY1
                End If


            ElseIf My.Application.Info.ProductName = "Desk Top Harmony CE" Then
                STR1 = "HKEY_CURRENT_USER\Software\EvdeMex\DeskTopHarmonyCE"
                CE = STR1 + "\Light"
                ' These value names must match the ones Entry_to_Redistry writes for the same
                ' slot; for example, L1License and L1Entry back the CEL01 settings.
                KEY1 = CStr(My.Computer.Registry.GetValue(CE, "L1License", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(CE, "L1Entry", ""))
                If IsLicensekey(KEY1) Then
                    .CEL01Entry = KEY2
                    .CEL01License = KEY1
                End If

                KEY1 = CStr(My.Computer.Registry.GetValue(CE, "L2License", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(CE, "L2Entry", ""))
                If IsLicensekey(KEY1) Then
                    .CEL02Entry = KEY2
                    .CEL02License = KEY1
                End If
                CE = STR1 + "\CE"
                KEY1 = CStr(My.Computer.Registry.GetValue(CE, "01License", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(CE, "01Entry", ""))
                If IsLicensekey(KEY1) Then
                    .CE01Entry = KEY2
                    .CE01License = KEY1
                End If
                KEY1 = CStr(My.Computer.Registry.GetValue(CE, "02License", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(CE, "02Entry", ""))
                If IsLicensekey(KEY1) Then
                    .CE02Entry = KEY2
                    .CE02License = KEY1
                End If
                KEY1 = CStr(My.Computer.Registry.GetValue(CE, "03License", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(CE, "03Entry", ""))
                If IsLicensekey(KEY1) Then
                    .CE03Entry = KEY2
                    .CE03License = KEY1
                End If
            ElseIf My.Application.Info.ProductName = "Desk Top Harmony LE" Then
                STR2 = "HKEY_CURRENT_USER\Software\EvdeMex\DeskTopHarmonyLE"
                LE = STR2 + "\LE"
                KEY1 = CStr(My.Computer.Registry.GetValue(LE, "01License", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(LE, "01Entry", ""))
                If IsLicensekey(KEY1) Then
                    .LE01Entry = KEY2
                    .LE01License = KEY1
                End If
                KEY1 = CStr(My.Computer.Registry.GetValue(LE, "02License", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(LE, "02Entry", ""))
                If IsLicensekey(KEY1) Then
                    .LE02Entry = KEY2
                    .LE02License = KEY1
                End If
                KEY1 = CStr(My.Computer.Registry.GetValue(LE, "03License", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(LE, "03Entry", ""))
                If IsLicensekey(KEY1) Then
                    .LE03Entry = KEY2
                    .LE03License = KEY1
                End If
                KEY1 = CStr(My.Computer.Registry.GetValue(LE, "PL01License", ""))
                KEY2 = CStr(My.Computer.Registry.GetValue(LE, "PL01Entry", ""))
                If IsLicensekey(KEY1) Then
                    .PL01Entry = KEY2
                    .PL01License = KEY1
                End If
            End If
        End With

    End Sub

#End Region
#Region "toolBar"

    ''' <summary>
    ''' Shows frmStart modally, owned by this form.
    ''' </summary>
    Private Sub HowToToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HowToToolStripButton.Click
        frmStart.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Leaves edit mode by reloading the score from disk. While IsEdit is set the user must confirm
    ''' first, and choosing Cancel, which is the default button, abandons the whole operation. After
    ''' the reload, every enabled note is unlocked, saving is disabled and Score.FilePath is
    ''' cleared, so the score left on screen has no file path. There is no Try, so an exception from
    ''' OpenFiles leaves the wait cursor and InitialEdit set.
    ''' </summary>
    Private Sub EditToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExeEditToolStripMenuItem.Click
        Dim ColNotesCnt As Integer, clsNotes As clsNotes
        '----------------------------------------------
        'Editモード解除
        '----------------------------------------------
        If IsEdit Then
            If MessageBox.Show(fMessage.StringWord(462), "", _
                   MessageBoxButtons.OKCancel, _
                   MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = _
                   Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        Cursor = Cursors.WaitCursor
        SetEdit(False)
        ' InitialEdit stays True from here until just before the cursor is restored, covering both
        ' the reload and the unlocking.
        InitialEdit = True

        ' Returns the freeze button and its menu item to the unchecked Freeze state before the
        ' file is reopened.
        With FreezeToolStripBtn
            .Image = My.Resources.Freeze_1210
            .ToolTipText = fMessage.StringWord(112)
            .Tag = "Freeze"
            .Checked = False
        End With
        FreezToolStripMenuItem.Checked = False
        ' Reopens from Score.FilePath, which must still hold the path at this point; it is cleared
        ' only after the reload.
        Call fIO.OpenFiles(Score.FilePath)
        ' colNotes is a one-based Collection, hence the loop from 1 to Count. Notes whose Enabled
        ' flag is off keep their current Locked state.
        For ColNotesCnt = 1 To colNotes.Count
            clsNotes = CType(colNotes.Item(ColNotesCnt), clsNotes)
            If clsNotes.Enabled(ColNotesCnt) Then
                clsNotes.Locked(ColNotesCnt) = False
            End If
        Next ColNotesCnt

        ToolStripMenuItemSave.Enabled = False
        SaveToolStripButton.ToolTipText = fMessage.StringWord(59)

        Score.UnLock = True
        ' Clearing the path after OpenFiles leaves the reloaded score with no file path, and Save
        ' stays disabled from the line above.
        Score.FilePath = ""
        EditNewToolStripButtons(True)

        ' Hides this menu item once edit mode has been left.
        ExeEditToolStripMenuItem.Visible = False
        InitialEdit = False
        Cursor = Cursors.Default

    End Sub


#End Region
End Class
