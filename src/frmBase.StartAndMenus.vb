' Checks for program and exercise updates, restores the exercise panel, and handles the main
' form's menu and toolbar commands. VerCheck downloads a version file when the network is
' available and compares it with the running version and a stored web title. It then refreshes the
' exercise folders through ExercisesCopy, builds the panel, and opens either a file from the
' command line or a random exercise. ExercisesCopy shares SourceFol, DestinationFol, RunWork,
' WorkerFinish and WorkerCopyError with the BackgroundWorker1 handlers, so those fields must be
' set before RunWorkerAsync is called. The remaining handlers mostly pass clicks on to fIO,
' fControl, Note, Tie, cSharpFlat and the print forms, and keep the splitter panes sized to one
' another.
Imports System.Drawing.Printing
Imports DeskTopHarmony2._00.clsNote
Imports DeskTopHarmony2._00.clsTie
Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

    '***********************************************************************************
    '***********  check version every day no work on sub copy exercise

    Private Sub VerCheck()
        ' str collects the text shown in blue at the end; it stays empty unless a new web title,
        ' an update notice or a repeat of the stored title is chosen below.
        Dim Fileadd As String, str As String = ""
        Dim UpdateInfo As Collection, InfoFile As String
        Dim titleFol, TitleNam As String, Item As Integer
        Dim CopyResult As String

        With fMessage
            Try
                Me.Cursor = Cursors.WaitCursor
                ' The whole version check is skipped when no network is available, which leaves
                ' str empty so no web message is shown.
                If My.Computer.Network.IsAvailable Then
                    Message(.StringWord(435), Color.Black, False) ''Checking version
                    Me.Refresh()
                    Try
                        ' The version file name carries the language code. The file is saved under
                        ' the user's application data folder so it can be read and deleted
                        ' straight after.
                        My.Computer.Network.DownloadFile(htpFol & "/version" & Lang & ".txt", Application.UserAppDataPath & "\version.txt")
                        InfoFile = Application.UserAppDataPath & "\version.txt"
                        Dim InfoNum(4) As Integer
                        Dim reader As New System.IO.StreamReader(InfoFile, System.Text.Encoding.Default)
                        Try
                        ' The file holds five numeric lines followed by a title line. Each
                        ' ReadLine is converted to Integer, so a non-numeric line throws; the
                        ' inner Catch then shows the error and skips the rest of the version
                        ' logic.
                        For Id As Integer = 0 To 4
                            InfoNum(Id) = reader.ReadLine
                        Next
                        TitleNam = reader.ReadLine
                        Finally
                            ' Finally closes the reader and deletes the downloaded copy even when
                            ' a read fails, so no downloaded file is left behind.
                            reader.Close()
                            My.Computer.FileSystem.DeleteFile(InfoFile)
                        End Try
                        ' A title that differs from the one stored in WebMessage is shown on this
                        ' run, and the UpdateDisplay counter restarts at zero.
                        If TitleNam <> My.Settings.WebMessage Then
                            str = TitleNam
                            My.Settings.UpdateDisplay = 0 'while new message posted, every time show message about update
                        End If
                        ' Compares the first four numbers with AppVersion in order, and the first
                        ' unequal part decides. For example, remote 2,1,0,0 against local 2,0,9,9
                        ' stops at item 1 as newer, while remote 2,0,9,9 against local 2,1,0,0
                        ' stops there as older and reports nothing.
                        For Item = 0 To 3
                            If InfoNum(Item) > User.AppVersion(Item) Then
                                ' When a newer version is found and the counter is above zero, the
                                ' update notice appears in a message box and the counter resets.
                                ' With the counter at zero, the notice goes into str instead,
                                ' unless a new title has already filled it.
                                If My.Settings.UpdateDisplay > 0 Then
                                    MessageBox.Show(.StringWord(423), .StringDisplay(43), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) 'there some features can be download
                                    My.Settings.UpdateDisplay = 0
                                ElseIf str = "" Then
                                    str = .StringWord(423)
                                End If
                                Exit For
                            ElseIf InfoNum(Item) < User.AppVersion(Item) Then
                                Exit For
                            End If
                        Next

                        ' When nothing has been chosen yet, the stored title is repeated while the
                        ' counter is below 6, and the counter then grows by one. After a new
                        ' title, it is therefore repeated on up to six later runs that reach this
                        ' point.
                        If str = "" Then 'check new version or not disply current message
                            If My.Settings.UpdateDisplay < 6 Then str = TitleNam
                            My.Settings.UpdateDisplay += 1
                        End If

                    Catch ex As Exception
                        Message(ex.Message, Color.Black, False)
                    End Try
                End If

                ''   <---------Copies exercises folder to my documents\Exercises 
                If My.Application.Info.ProductName = "Desk Top Harmony 2" Then  'only the base version 
                    ' Only the base product compares the number in Exerver.txt in the install
                    ' folder with the stored ExercisesVersion; a higher number triggers a copy of
                    ' the Exercises and Title folders.
                    Fileadd = System.Windows.Forms.Application.StartupPath & "\Exerver.txt"
                    If My.Computer.FileSystem.FileExists(Fileadd) Then
                        Dim reader As New System.IO.StreamReader(Fileadd)
                        Dim InfoVersion As Integer = reader.ReadLine
                        reader.Close()
                        ' The stored version is raised, and MovingEX_Folder called, only when the
                        ' Exercises copy returns an empty string, so a failed copy is tried again
                        ' on the next run.
                        If InfoVersion > My.Settings.ExercisesVersion Then
                            CopyResult = ExercisesCopy("Exercises") 'update exercise
                            If CopyResult = "" Then
                                My.Settings.ExercisesVersion = InfoVersion
                                MovingEX_Folder() 'change name exercise
                            Else
                                ' "Not found" is the marker ExercisesCopy returns when the source
                                ' folder is missing; any other text is an exception message and is
                                ' shown as it is. The two-second pause keeps the message readable
                                ' before the next one replaces it.
                                If CopyResult = "Not found" Then
                                    Message(fMessage.StringWord(439), Color.Black, False)
                                Else
                                    Message(CopyResult, Color.Black, False)
                                End If
                                Threading.Thread.Sleep(2000)
                            End If
                            CopyResult = ""
                            ' The Title folder is copied whatever the Exercises result was, and a
                            ' failure here does not undo the version update.
                            CopyResult = ExercisesCopy("Title") '     update title
                            If CopyResult <> "" Then
                                Message(CopyResult, Color.Black, False)
                                Threading.Thread.Sleep(2000)
                            End If
                        End If
                    End If
                    Update_CheckEntry() 'check update right box, most recently
                    titleFol = DocFolderPath & "\Exercises"
                Else
                    ' Other products copy the Sample folder only when it does not exist yet, so
                    ' files already there are left alone by this path.
                    If Not My.Computer.FileSystem.DirectoryExists(DocFolderPath & "\Sample") Then
                        ExercisesCopy("Sample")
                    End If
                    titleFol = DocFolderPath & "\Sample"
                End If

                '''''''Last exercise
                If User.WorkFolder <> "" Then 'check last folder changed not exist
                    ' A remembered folder that no longer exists is cleared together with GuidePath
                    ' after a warning, and no panel is built on this run. When no folder is
                    ' remembered, the default exercise folder becomes the work folder.
                    If My.Computer.FileSystem.DirectoryExists(User.WorkFolder) Then
                        fIO.Build_Panel(User.WorkFolder)
                    Else
                        MessageBox.Show(.StringWord(214))
                        User.WorkFolder = ""
                        User.GuidePath = ""
                    End If
                Else
                    User.WorkFolder = titleFol
                    fIO.Build_Panel(titleFol)
                End If


            Catch ex As Exception
                ' A failure anywhere in this block stops the version, copy and panel steps at that
                ' point, but the command-line and random-file steps below still run.
                Message(ex.Message, Color.Black, False)
            End Try
        End With

        '''''' open file click from OS 
        Try
            ' Only the first argument is used; any others are ignored.
            If My.Application.CommandLineArgs.Count > 0 Then
                Dim arg As String
                arg = My.Application.CommandLineArgs.Item(0)
                fIO.OpenFiles(arg)
            ElseIf My.Application.Info.ProductName = "Desk Top Harmony 2" Then

                '''''''''''''''''Randon exercise
                UpdateInfo = New Collection
                Dim SubItem As String, RandItem As String
                ' Gathers the top-level .hmn files of the Title folder; nothing is opened when the
                ' folder is missing or holds none.
                InfoFile = DocFolderPath & "\Title"
                If My.Computer.FileSystem.DirectoryExists(InfoFile) Then
                    For Each SubItem In My.Computer.FileSystem.GetFiles _
                          (InfoFile, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                        UpdateInfo.Add(SubItem)
                    Next
                    If UpdateInfo.Count > 0 Then
                        Randomize()
                        ' Collection items are 1-based and Rnd returns values from 0 up to but not
                        ' including 1, so the index runs from 1 to Count. With 3 files and Rnd
                        ' giving 0.9, Int(3 * 0.9 + 1) picks item 3.
                        RandItem = UpdateInfo.Item(Int((UpdateInfo.Count - 1 + 1) * Rnd() + 1)) 'random exercise
                        Message(fMessage.StringWord(43), Color.Black, False) ''Open random exercise
                        fIO.OpenFiles(RandItem)
                    End If
                End If
            ElseIf My.Application.Info.ProductName = "Desk Top Harmony CE" Then
                Message(fMessage.StringWord(467), Color.Black, False) '' "Welcome to Desk Top Harmony Chord Edition"
            ElseIf My.Application.Info.ProductName = "Desk Top Harmony LE" Then
                Message(fMessage.StringWord(524), Color.Black, False) '' "Welcome to Desk Top Harmony Learning Edition"
            End If

            ' str is set only after the version file has been read, so TitleNam holds the
            ' downloaded title whenever this branch runs.
            If str <> "" Then
                Message(str, Color.Blue, False)
                ' Storing the web title makes the next start compare the title against it.
                My.Settings.WebMessage = TitleNam
            End If

        Catch ex As Exception
            ' Errors here go to a message box rather than the message pane, and Finally restores
            ' the cursor that was set at the start of the version check.
            MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Carries the exception text from the worker thread back to ExercisesCopy; it is cleared
    ''' before each run and read after the wait loop ends.
    ''' </summary>
    Private WorkerCopyError As String = ""
    ''******************** copy Exercises from install directory to docment folder 
    Private Function ExercisesCopy(Item As String) As String
        ' Copies the named folder from the install directory into the documents folder. It returns
        ' an empty string on success, "Not found" when the source is missing, or an exception
        ' message. SourceFol and DestinationFol are fields because the background worker reads
        ' them.
        Dim SubItem As String
        Dim fileAttr As FileAttributes, update As Boolean

        SourceFol = System.Windows.Forms.Application.StartupPath & "\" & Item
        DestinationFol = DocFolderPath & "\" & Item

        ExercisesCopy = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            If My.Computer.FileSystem.DirectoryExists(SourceFol) Then '' Copies exercises folder to my documents\Exercises 
                If My.Computer.FileSystem.DirectoryExists(DestinationFol) Then
                    ' Read-only .hmn files in the destination would make the overwriting copy
                    ' fail, so that flag is cleared on each of them first.
                    For Each SubItem In My.Computer.FileSystem.GetFiles _
                         (DestinationFol, FileIO.SearchOption.SearchAllSubDirectories, "*.hmn")
                        fileAttr = System.IO.File.GetAttributes(SubItem)
                        fileAttr = fileAttr And (Not FileAttributes.ReadOnly)
                        System.IO.File.SetAttributes(SubItem, fileAttr)
                    Next
                End If
                If My.Computer.FileSystem.DirectoryExists(DocFolderPath & "\Exercises") Then update = True ''verify update
                ' A Boolean converts to -1 for True and 0 for False. The string index is therefore
                ' 438 when the Exercises folder already exists and 440 when it does not.
                SplashMessage = fMessage.StringWord(438 + (update + 1) * 2) '' "Copying Exercises"
                ' The Title folder is copied on the UI thread; an error ends the copy and becomes
                ' the return value.
                If Item = "Title" Then
                    Try
                        My.Computer.FileSystem.CopyDirectory(SourceFol, DestinationFol, True)
                    Catch ex As Exception
                        ExercisesCopy = ex.Message
                        Exit Try
                    End Try
                Else
                    ' The flags are reset before the worker starts so the loop below does not read
                    ' values left from an earlier run.
                    WorkerFinish = False
                    '**************Set up event and start splash thread
                    RunWork = False
                    WorkerCopyError = ""
                    BackgroundWorker1.RunWorkerAsync() 'call back thread copy exercises
                    Dim num As Short = 0, strsplash As String = SplashMessage 'splash message

                    ' Polls every two seconds and pumps messages with DoEvents, which lets
                    ' RunWorkerCompleted set WorkerFinish on this thread. The loop also ends as
                    ' soon as RunWork reads False.
                    Do
                        Threading.Thread.Sleep(2000)
                        If WorkerFinish Then Exit Do 'worker thread finished, exit loop
                        If RunWork = False Then 'worker thread no work, exit loop
                            BackgroundWorker1.CancelAsync()
                            Exit Do
                        End If

                        ' Adds a dot on each pass and restarts after the sixth, so the message
                        ' cycles from one dot to six.
                        strsplash = strsplash & "."
                        num += 1
                        Message(strsplash, Color.Black, False)
                        System.Windows.Forms.Application.DoEvents()
                        If num > 5 Then
                            strsplash = SplashMessage
                            num = 0
                        End If
                    Loop
                    ' A worker error replaces the empty success result.
                    If WorkerCopyError <> "" Then ExercisesCopy = WorkerCopyError
                End If
            Else 'folder not exsits copies fail
                ExercisesCopy = "Not found" '"Not found"
            End If

        Catch ex As Exception
            ' Any other failure, such as a folder that cannot be read, returns its message.
            ExercisesCopy = ex.Message
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' RunWork is True while the copy runs on the worker thread; the polling loop in
        ' ExercisesCopy reads it to tell whether the work is still going on.
        RunWork = True
        Try

            ' Errors are passed back through WorkerCopyError, so ExercisesCopy returns the
            ' message when the copy fails.
            My.Computer.FileSystem.CopyDirectory(SourceFol, DestinationFol, True)

        Catch ex As Exception
            WorkerCopyError = ex.Message
        End Try
        RunWork = False
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Raised on the UI thread, where the DoEvents call inside the polling loop lets it run and
        ' end the wait.
        WorkerFinish = True
    End Sub
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemNew.Click, ToolStripbtnNew.Click
        ' The New dialog opens only when SaveCheck returns True, and focus goes back to fMain
        ' after the dialog closes.
        If SaveCheck() Then
            Dim dlg_New As New dlgNew
            dlg_New.Tag = "New"
            dlg_New.ShowDialog(Me)
            fMain.Select()
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExit.Click
        Me.Close()

    End Sub

    Private Sub ToolStripBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayToolStripMenuItem.Click, ToolStripBtnPlay.Click
        fControl.Play_Music(StartPlayArea)
    End Sub

    Private Sub ToolStripMenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpen.Click
        fIO.OpenFiles()
    End Sub

    Private Sub ToolStripMenuItemSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSaveAs.Click
        ' Save As needs at least one bar in the score and a license; otherwise the click does
        ' nothing.
        If Score.Bars > 0 And IsLicense Then fIO.SaveAsFiles()
    End Sub

    Private Sub GetChordPropaty(ByVal cChord As Chord)

    End Sub

    Private Sub ToolStripButtonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOpen.Click
        fIO.OpenFiles()
    End Sub

    Private Sub ToolStripButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A score without a path goes through Save As; otherwise it is saved over its current
        ' path.
        If Score.FilePath = "" Then
            fIO.SaveAsFiles()
        Else
            fIO.ExercisesSave(Score.FilePath, False)
        End If
    End Sub

    Private Sub ToolStripMenuItemPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPrint.Click, StandardPrintToolStripMenuItem.Click
        Dim fprintPreview As frmPrintPreview
        ' The Tag value, 0 here and -1 in CorrectPrint, is the only difference between the two
        ' print handlers. The preview is handed fPrint's page setup dialog so page settings carry
        ' over. Without a license a warning appears, except when Score.ID is LAYLA, which gets no
        ' message.
        If Score.Bars > 0 Then
            If IsLicense Then
                fprintPreview = New frmPrintPreview
                fprintPreview.Tag = 0
                fprintPreview.PageSetupDialog1 = fPrint.PageSetupDialog1
                fprintPreview.Show()
                fprintPreview.Select()
            ElseIf Score.ID <> "LAYLA" Then
                MessageBox.Show(fMessage.StringWord(338), fMessage.StringDisplay(20), MessageBoxButtons.OK) 'Donot have the license
            End If
        End If
    End Sub
    Private Sub CorrectPrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CorrectPrintToolStripMenuItem.Click
        Dim fprintPreview As frmPrintPreview
        If Score.Bars > 0 Then
            If IsLicense Then
                fprintPreview = New frmPrintPreview
                fprintPreview.Tag = -1
                fprintPreview.PageSetupDialog1 = fPrint.PageSetupDialog1
                fprintPreview.Show()
                fprintPreview.Select()
            ElseIf Score.ID <> "LAYLA" Then
                MessageBox.Show(fMessage.StringWord(338), fMessage.StringDisplay(20), MessageBoxButtons.OK) 'Donot have the license
            End If
        End If
    End Sub

    ''' <summary>
    ''' Settings accepted in the dialog stay on fPrint's PageSetupDialog1, the same object that the
    ''' print previews are given.
    ''' </summary>
    Private Sub ToolStripMenuPageSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuPageSetUp.Click
        'read the information in the PageSetupDialog object
        If fPrint.PageSetupDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

        End If
    End Sub

    Private Sub SplitContainer3_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Sets Panel2's minimum to the container width less fChord's width and 5 pixels, which
        ' caps how wide Panel1 can grow. For a 900-pixel container and a 200-pixel fChord, the
        ' minimum is 695; zero or negative results are skipped.
        If SplitContainer3.Width - fChord.Width - 5 > 0 Then SplitContainer3.Panel2MinSize = SplitContainer3.Width - fChord.Width - 5
    End Sub

    Private Sub SplitContainer3_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs)

        ' fMain fills what is left of SplitContainer1's first panel after SplitContainer3's first
        ' panel and a 5-pixel gap, e.g. 800 - 200 - 5 = 595, and fControl takes the same width.
        fMain.Width = SplitContainer1.Panel1.Width - SplitContainer3.Panel1.Width - 5
        fControl.Width = fMain.Width
        Me.Cursor = Cursors.Default
        fMain.Select()
    End Sub

    Private Sub SplitContainer3_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles SplitContainer3.SplitterMoving
        ' The split cursor is shown only while dragging; the matching SplitterMoved handler puts
        ' back the default cursor and returns focus to fMain.
        Me.Cursor = Cursors.VSplit
    End Sub

    Private Sub SplitContainer2_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        ' fMessage fills the lower pane less 23 pixels, and fMain and fChord are each sized to
        ' reach the bottom of the upper pane from their own Top.
        fMessage.Height = SplitContainer2.Panel2.Height - 23
        fMain.Height = SplitContainer2.Panel1.Height - fMain.Top
        fChord.Height = SplitContainer2.Panel1.Height - fChord.Top
        Me.Cursor = Cursors.Default
        fMain.Select()
    End Sub

    Private Sub SplitContainer2_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles SplitContainer2.SplitterMoving
        Me.Cursor = Cursors.HSplit
    End Sub

    Private Sub SplitContainer1_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles SplitContainer1.SplitterMoving
        Me.Cursor = Cursors.VSplit
    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        fMain.Width = SplitContainer1.Panel1.Width - SplitContainer3.Panel1.Width - 5
        ' Besides the same fMain width rule used for SplitContainer3, the message pane follows the
        ' width of SplitContainer2's second panel.
        fMessage.Width = SplitContainer2.Panel2.Width
        fControl.Width = fMain.Width
        Me.Cursor = Cursors.Default
        fMain.Select()
    End Sub

    Private Sub ToolStripBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteNoteToolStripMenuItem.Click

        ' An index of 0 means no note is selected, so nothing is deleted.
        If CurNoteIndex > 0 Then
            Note.Delete(CurNoteIndex, fMain.picScore)
        End If

    End Sub

    Private Sub ToolStripBtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopToolStripMenuItem.Click, ToolStripBtnStop.Click
        fControl.Stop_Music()
    End Sub

    Private Sub ToolStripBtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PauseToolStripMenuItem.Click, ToolStripBtnPause.Click
        fControl.Pause_Music()
    End Sub

    Private Sub ReplaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceRToolStripMenuItem.Click
        fIO.Replace_Files()
    End Sub
    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        fIO.Add_Files()
    End Sub
    Private Sub AddAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddAToolStripMenuItem.Click
        fIO.Add_Files()
    End Sub

    Private Sub BassToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BassBToolStripMenuItem.Click, BassToolStripButton.Click
        ' Voice numbers run from 1 to 4, bass to soprano, across the four handlers; the second
        ' argument is 0 for every one of them.
        Voice_Select(1, 0)
    End Sub

    Private Sub TenorToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenorTToolStripMenuItem.Click, TenorToolStripButton.Click
        Voice_Select(2, 0)
    End Sub

    Private Sub AltoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltoAToolStripMenuItem.Click, AltoToolStripButton.Click
        Voice_Select(3, 0)
    End Sub

    Private Sub SopranoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SopranoSToolStripMenuItem.Click, SopranoToolStripButton.Click
        Voice_Select(4, 0)
    End Sub
    ''' <summary>
    ''' Hands each enabled note whose Voice is below eVoice.Bass and whose pitch lies in the chosen
    ''' part's score range to Note.FixVoice, and returns how many notes were passed. Voice is
    ''' 1-based, so Voice - 1 is matched against eVoice.
    ''' </summary>
    Private Function FixVoicesAll(ByVal Voice As Short) As Integer
        Dim cNt As clsNotes
        Dim betwteenIndex As Integer
        Dim I As Integer, iLow As Short, iHigh As Short
        Select Case (Voice - 1)
            Case eVoice.Bass
                iLow = Score.RangeBasL
                iHigh = Score.RangeBasH
            Case eVoice.Tenor
                iLow = Score.RangeTnrL
                iHigh = Score.RangeTnrH
            Case eVoice.Alto
                iLow = Score.RangeAltL
                iHigh = Score.RangeAltH
            Case eVoice.Soprano
                iLow = Score.RangeSopL
                iHigh = Score.RangeSopH
        End Select

        For I = 1 To colNotes.Count
            cNt = colNotes.Item(I)
            With cNt
                ' When Voice is above eVoice.Alto, only notes with Position above 30 are taken;
                ' otherwise only notes below 30 are taken. A note at exactly 30 matches neither,
                ' and an unmatched Voice leaves both range limits at 0.
                If Voice > eVoice.Alto Then
                    If .Enabled(I) And .Voice(I) < eVoice.Bass And .PitchNumber(I) >= iLow And .PitchNumber(I) <= iHigh And .Position(I) > 30 Then
                        Note.FixVoice(Voice, I, True)
                        betwteenIndex += 1
                    End If
                Else
                    If .Enabled(I) And .Voice(I) < eVoice.Bass And .PitchNumber(I) >= iLow And .PitchNumber(I) <= iHigh And .Position(I) < 30 Then
                        Note.FixVoice(Voice, I, True)
                        betwteenIndex += 1
                    End If
                End If

            End With
        Next

        FixVoicesAll = betwteenIndex
    End Function
    Private Sub TieToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TieTToolStripMenuItem.Click, TieToolStripButton.Click
        Dim Selnum As Integer, TPic As PictureBox, S As Integer, T As Integer
        Selnum = CurNoteIndex
        If Selnum > 0 Then
            TPic = fMain.picScore
            S = Combine_Note(Selnum, 0)
            T = Combine_Note(Selnum, 1)
            ' A note that already has a tie loses it. Otherwise a tie is made to the note
            ' Combine_Note returns for argument 0, or else for argument 1, and nothing happens
            ' when both are 0.
            If cNote.TieIndex(Selnum) > 0 Then
                Tie.Delete(cNote.TieIndex(Selnum), TPic)
            ElseIf S > 0 Or T > 0 Then
                If S > 0 Then
                    Tie.Load(Selnum, S, TPic)
                ElseIf T > 0 Then
                    Tie.Load(Selnum, T, TPic)
                End If

            End If
        End If
    End Sub

    Private Sub SharpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SharpUToolStripMenuItem.Click, SharpToolStripButton.Click


        Dim Hnote As String
        Dim I As Integer, V As Integer
        I = CurNoteIndex
        If I > 0 Then
            If cNote.Voice(I) > 0 Then 'note not delete
                ' V takes cNote's default indexed value for the selected note and is passed to
                ' HalfNote; when HalfNote returns an empty string, the note is left as it is.
                V = cNote(I)
                Hnote = cSharpFlat.HalfNote(I, 1, V)
                If Hnote <> "" Then
                    cSharpFlat.HalfInterval(cSharpFlat.HalfNote(I, 1, V), I, 1)
                End If
            End If
        End If
    End Sub

    Private Sub FlatToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatDToolStripMenuItem.Click, FlatToolStripButton.Click

        Dim Hnote As String
        Dim I As Integer, V As Integer
        I = CurNoteIndex
        If I > 0 Then
            If cNote.Voice(I) > 0 Then 'note not delete
                ' Same flow as the sharp command, with direction -1 instead of 1.
                V = cNote(I)
                Hnote = cSharpFlat.HalfNote(I, -1, V)
                If Hnote <> "" Then
                    cSharpFlat.HalfInterval(cSharpFlat.HalfNote(I, -1, V), I, -1)
                End If
            End If
        End If
    End Sub

    Private Sub FixedLengthFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixedLengthFToolStripMenuItem.Click
        Dim mnuitem As ToolStripMenuItem
        mnuitem = sender
        ' Copies the item's checked state into User.FixLength, so the setting follows whatever
        ' Checked value the click left.
        If mnuitem.Checked = True Then
            User.FixLength = True
        Else
            User.FixLength = False
        End If
    End Sub

    Sub Correction_Changed(ByVal Value As Short)

        ' Values 0 to 3 set the assistance level and 10 to 12 set the correction mode, each group
        ' keeping a single item checked. The correction spinner gets Value minus 10, so 12 gives
        ' 2. Any other value only returns focus to fMain.
        Select Case Value
            Case 0
                HighLevelMenuItem.Checked = False
                MidLebelMenuItem.Checked = False
                LowLevelMenuItem.Checked = False
                NoAssistMenuItem.Checked = True
                fControl.nudChordAssistant.Value = 0
            Case 1
                HighLevelMenuItem.Checked = False
                MidLebelMenuItem.Checked = False
                LowLevelMenuItem.Checked = True
                NoAssistMenuItem.Checked = False
                fControl.nudChordAssistant.Value = 1
            Case 2
                HighLevelMenuItem.Checked = False
                MidLebelMenuItem.Checked = True
                LowLevelMenuItem.Checked = False
                NoAssistMenuItem.Checked = False
                fControl.nudChordAssistant.Value = 2
            Case 3
                HighLevelMenuItem.Checked = True
                MidLebelMenuItem.Checked = False
                LowLevelMenuItem.Checked = False
                NoAssistMenuItem.Checked = False
                fControl.nudChordAssistant.Value = 3
            Case 10
                RealTimeMenuItem.Checked = False
                PackageMenuItem.Checked = False
                NoCorrectMenuItem.Checked = True
                fControl.nudCorrection.Value = 0
            Case 11
                RealTimeMenuItem.Checked = False
                PackageMenuItem.Checked = True
                NoCorrectMenuItem.Checked = False
                fControl.nudCorrection.Value = 1
            Case 12
                RealTimeMenuItem.Checked = True
                PackageMenuItem.Checked = False
                NoCorrectMenuItem.Checked = False
                fControl.nudCorrection.Value = 2
        End Select
        fMain.Select()
    End Sub

    Private Sub HiLevelAssistHToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighLevelMenuItem.Click
        Correction_Changed(3)
    End Sub

    Private Sub MidLevelAssistMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MidLebelMenuItem.Click
        Correction_Changed(2)
    End Sub

    Private Sub LowLevelAssistLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowLevelMenuItem.Click
        Correction_Changed(1)
    End Sub

    Private Sub NoAssistNToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoAssistMenuItem.Click
        Correction_Changed(0)
    End Sub

    Private Sub RealTimeRToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimeMenuItem.Click
        Correction_Changed(12)
    End Sub

    Private Sub PackagePToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PackageMenuItem.Click
        Correction_Changed(11)
    End Sub

    Private Sub NoCorrectionNToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoCorrectMenuItem.Click
        Correction_Changed(10)
    End Sub

    Private Sub OptionOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionOToolStripMenuItem.Click
        Dim foption As DlgOption

        foption = New DlgOption
        foption.ShowDialog()

    End Sub

    Private Sub PlayTopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayTopToolStripMenuItem.Click, ToolStripBtnPlayTop.Click
        ' Playback is stopped and any pending key entry is finished before StartPlayArea is reset
        ' to 1, the same field that the plain Play command passes.
        fControl.Stop_Music()
        If CurInsertArea > 0 Then FinishKeyPress(True)
        StartPlayArea = 1
        fControl.Play_Music(StartPlayArea)
    End Sub

    Private Sub AboutAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutAToolStripMenuItem.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub AddLicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddLicenseToolStripMenuItem.Click
        Dim fRegist As New frmRegist
        fRegist.ShowDialog()
    End Sub

    Private Sub ContentsCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsCToolStripMenuItem.Click
        Try

            ' Any exception from ShowHelp is shown in an error message box instead of escaping the
            ' handler.
            Help.ShowHelp(Me, HelpFile)

        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
