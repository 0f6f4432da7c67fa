''' <summary>
''' Saves and loads scores as sequential binary records through FileOpen, FilePut and FileGet, and
''' lists the exercises of a work folder as panels, each with a drop-down of its saved answers.
''' SaveFiles writes a header, the Score record and counted runs of chord labels, chords, notes,
''' sharp/flat marks and ties. OpenFiles(String) reads them back in the same order, rebuilds the
''' objects through the ...Get helpers, then sets menus and license state. Answers live in an Answer
''' subfolder beside their exercise, named after it with a numeric suffix; ExercisesSave numbers and
''' grades them and Set_Answer lists them. Structure fields such as AppInfo, ScorePro, nProp and
''' TiePropaty are shared buffers that every read or write overwrites.
''' </summary>
Public Class frmIO
    ''' <summary>
    ''' Header record that begins every file. SaveFiles fills it with a product-name string,
    ''' ProductVersion 2 and FileVersion 1, and OpenFiles refuses a file whose name differs or whose
    ''' versions are higher, so a file written with larger numbers is not read by this code.
    ''' </summary>
    Private Structure ApplicationInfomation
        Dim ProductName As String
        Dim ProductVersion As Integer
        Dim FileVersion As Integer
    End Structure

    ''' <summary>
    ''' Buffer for the header; OpenFiles, Build_Panel and both Set_Answer overloads read into it and
    ''' SaveFiles writes from it, so it holds whatever file was touched last.
    ''' </summary>
    Private AppInfo As ApplicationInfomation

    Private Structure OldFileCheck
        Dim AppTitle As String
        Dim FileVersion As Short
    End Structure


    ''' <summary>
    ''' Light view of a score used by Build_Panel and Set_Answer. It is read straight after the
    ''' header, from the place where SaveFiles writes Score, so its fields must line up with that
    ''' record field for field, in order and type, for Title, Tonality, IsMinor, Bars, the time
    ''' signature, IsExercises, Parent and Answer to come out right. Only this part is read before
    ''' the file is closed, so listing a folder never loads notes or chords.
    ''' </summary>
    Private Structure ScorePropaty
        Dim Advice As String
        Dim Answer As Short
        Dim AreaCount As Integer
        Dim Bars As Integer
        Dim ChordAssistant As Short
        Dim Copyright As String
        Dim CorrectionLevel As Short
        Dim ExLevel As Short
        Dim FileName As String
        Dim FilePath As String
        Dim Height As Integer
        Dim ID As String
        Dim Instruments As Short
        Dim IsBase() As Boolean
        Dim IsExercises As Boolean
        Dim IsMinor() As Boolean
        Dim IsSample As Boolean
        Dim MaximumNote As Short
        Dim Parent As String
        Dim RangeSopH As Short
        Dim RangeSopL As Short
        Dim RangeAltH As Short
        Dim RangeAltL As Short
        Dim RangeTnrH As Short
        Dim RangeTnrL As Short
        Dim RangeBasH As Short
        Dim RangeBasL As Short
        Dim Resolution As Short
        Dim Tempo As Short
        Dim TimeSignature_Upper As Short
        Dim TimeSignature_Lower As Short
        Dim Title As String
        Dim Tonality() As Short
        Dim StepCount As Short
        Dim StepWidth As Integer
        Dim Width As Integer

        Dim Short1 As Short
        Dim Short2 As Short
        Dim Int1 As Integer
        Dim Int2 As Integer
        Dim Sing1 As Single
        Dim Sing2 As Single
        Dim Text1 As String
        Dim Text2 As String
        Dim Bol1 As Boolean
        Dim Bol2 As Boolean
    End Structure
    Private ScorePro As ScorePropaty

    ''' <summary>
    ''' One note as stored on disk: NotePropatySet fills it from cNote for SaveFiles and
    ''' NotePropatyGet turns it back into a clsNotes. Fields are written and read in declaration
    ''' order, so adding, removing or reordering them changes the file layout and makes existing
    ''' files read into the wrong fields.
    ''' </summary>
    Private Structure NotePropaty
        Dim nArea As Integer
        Dim nAreaForBar As Short
        Dim nBar As Integer
        Dim nBeat As Short
        Dim nDot As Short
        Dim nDuration As Single
        Dim nEnabled As Boolean
        Dim nFixedVoice As Boolean
        Dim nHeight As Single
        Dim nIndex As Integer
        Dim nLayer As Integer
        Dim nLinkItem As Integer
        Dim nLinkOther As Integer
        Dim nLinkValue As Short
        Dim nLocationX As Single
        Dim nLocationY As Single
        Dim nLocked As Boolean
        Dim nNotesName As String
        Dim nPitchNumber As Short
        Dim nPosition As Short
        Dim nSlide As Single
        Dim nSteps As Integer
        Dim nTag As String
        Dim nTieIndex As Integer
        Dim nTieIndexPre As Integer
        Dim nVisible As Boolean
        Dim nVoice As Short
        Dim nInt1 As Integer
        Dim nInt2 As Integer
        Dim nSing1 As Single
        Dim nSing2 As Single
        Dim nText1 As String
        Dim nText2 As String
        Dim nBol1 As Boolean
        Dim nBol2 As Boolean
    End Structure
    ''' <summary>
    ''' Buffer for one note record, overwritten for every note written or read.
    ''' </summary>
    Private nProp As NotePropaty
    ''' <summary>
    ''' These three lists are appended in step by Build_Panel, one entry per exercise panel: the
    ''' count label, the answer combo box, and in colAnswerG the collection of AnswerFile entries
    ''' behind that combo. Position k in each belongs to the combo whose Tag is k.
    ''' </summary>
    Private colAnswerLabel As New Collection
    Private colcmbAnswer As New Collection
    Private colAnswerG As New Collection
    ''' <summary>
    ''' Receives the Tag text of each older-layout label of type 2 from GetOldNotes.
    ''' </summary>
    Private colOldChord As New Collection
    Private colOldNotes As New Collection
    ''' <summary>
    ''' One answer file found by Set_Answer: Parent is the exercise path it was matched to,
    ''' MyPathName the full path that cmbAnswer_SelectedIndexChanged opens, MyName its bare name,
    ''' and CreateDate its last write time, which is shown in the combo entry.
    ''' </summary>
    Private Structure AnswerFile
        Dim Answer As Short
        Dim Index As String
        Dim CreateDate As Date
        Dim MyName As String
        Dim MyPathName As String
        Dim Parent As String
    End Structure
    Private Answerf As AnswerFile

    ''' <summary>
    ''' Buffer for one sharp/flat record, filled by SharpFlatPropatySet for writing and by FileGet
    ''' before SharpFlatPropatyGet.
    ''' </summary>
    Private sfPropaty As SharpFlatPropaty
    ''' <summary>
    ''' Disk form of a SharpFlat mark; as with notes, the field order is the file layout. LocationX
    ''' and LocationY are written, but SharpFlatPropatyGet recomputes both on load.
    ''' </summary>
    Structure SharpFlatPropaty
        Dim Area As Integer
        Dim Bar As Integer
        Dim Enabled As Boolean
        Dim Index As Integer
        Dim Layer As Integer
        Dim LocationX As Single
        Dim LocationY As Single
        Dim Locked As Boolean
        Dim Name As String
        Dim LinkNote As Integer
        Dim Position As Short '表示位置(ディスプレイ用)
        Dim UpDown As Short
        Dim Slide As Single
        Dim Steps As Integer
        Dim Visible As Boolean
    End Structure

    ''' <summary>
    ''' Only the chord index is stored per chord; loading hands it to cChord.Load(Index, 0).
    ''' </summary>
    Private Structure ChordPropaty
        Dim Index As Integer
    End Structure
    ''' <summary>
    ''' Buffer for one chord record.
    ''' </summary>
    Private cPropaty As ChordPropaty

    Private OldfCheck As OldFileCheck
    ''' <summary>
    ''' Buffers for the older label and score layouts that GetOldNotes and GetOldScore translate
    ''' into the current objects.
    ''' </summary>
    Private OldProp As OldNoteProperty
    Private OldScore As OldScoreData

    ''' <summary>
    ''' Label record of the older layout. GetOldNotes uses LabelType to choose a note (0) or a chord
    ''' (2), AbsTime as the area, AbsNoteNum for the staff position, StdNoteNum as the pitch,
    ''' Visible as the enabled flag, and Tag as a lock letter followed by the old duration.
    ''' </summary>
    Private Structure OldNoteProperty
        Dim AbsNoteNum As Short
        Dim AbsTime As Short
        Dim Alignment As Short
        Dim Appearance As Short
        Dim BackColor As Integer
        Dim BackStyle As Short
        Dim BorderStyle As Short
        Dim Caption As String
        Dim ExtInteger1 As Short
        Dim ExtInteger2 As Short
        Dim ExtString1 As String
        Dim ExtString2 As String
        Dim FontName As String
        Dim FontSize As Short
        Dim ForeColor As Integer
        Dim Height As Single
        Dim iCaption As Short
        Dim Index As Short
        Dim LabelType As Short
        Dim Left As Single
        Dim LinkItem As String
        Dim StdNoteNum As Short
        Dim Tag As String
        Dim Top As Single
        Dim Visible As Boolean
        Dim Width As Single
    End Structure

    Private Structure OldNoteTemp
        Dim Area As Integer
        Dim AreaForBar As Short
        Dim Bars As Integer
        Dim Beat As Short
        Dim Position As Short
        Dim NotesName As String
        Dim Index As Integer
        Dim PitchNumber As Short
        Dim LinkItem As Integer
        Dim LocationX As Single
        Dim LocationY As Single
        Dim Locked As Boolean
        Dim Duration As Single
        Dim Voice As Short
        Dim Enabled As Boolean
    End Structure
    ''' <summary>
    ''' Resting back colour of every answer combo box; Timer1_Tick blinks back to it, and PanelColor
    ''' also paints the panels with it.
    ''' </summary>
    Private cmbAnswerColor As System.Drawing.Color = System.Drawing.Color.LightGray
    ''' <summary>
    ''' Tag, that is the 1-based panel number, of the combo whose answer was last opened from its
    ''' drop-down; the one-argument Set_Answer uses it to find the combo and label to refill.
    ''' </summary>
    Private ComboID As Integer

    ''' <summary>
    ''' Score header of the older layout. GetOldScore copies bars, key, mode flags, title and advice
    ''' from it, takes TimeChild as the upper and TimeMother as the lower time-signature figure, and
    ''' uses ChordCount as the number of chords to load.
    ''' </summary>
    Private Structure OldScoreData
        Dim Bars As Short
        Dim ChordCount As Short
        Dim EXAdvice As String
        Dim EXName As String
        Dim EXText As String
        Dim HarfEnd As Short
        Dim intExtra1 As Short
        Dim intExtra2 As Short
        Dim IsBase As Short
        Dim IsExcercises As Short
        Dim IsMinor As Short
        Dim Key As Short
        Dim MailAddress As String
        Dim PageAddress As String
        Dim PicCount As Short
        Dim strExtra1 As String
        Dim strExtra2 As String
        Dim StrID As String
        Dim TimeChild As Short
        Dim TimeMother As Short
    End Structure
    ''' <summary>
    ''' Buffer for one tie record.
    ''' </summary>
    Private TiePropaty As TiesPropaty
    ''' <summary>
    ''' Disk form of one tie. BeginStep and MultiSteps are written, but GetTiePropaty recomputes
    ''' both from the two tied notes.
    ''' </summary>
    Private Structure TiesPropaty
        Dim AreaE As Integer
        Dim AreaS As Integer
        Dim DegreeLength1 As Single
        Dim DegreeLength2 As Single
        Dim DegreeStart1 As Single
        Dim DegreeStart2 As Single
        Dim BeginBar As Short
        Dim BeginStep As Short
        Dim Enabled As Boolean
        Dim Height As Single
        Dim Index As Integer
        Dim MultiSteps As Boolean
        Dim NoteIndex1 As Integer
        Dim NoteIndex2 As Integer
        Dim Part As Short
        Dim UL As Short
        Dim Width1 As Single
        Dim Width2 As Single
        Dim X1 As Single
        Dim X2 As Single
        Dim Y1 As Single
        Dim Y2 As Single
    End Structure

    ''' <summary>
    ''' Remembers the folder as the work folder and rebuilds the exercise panels from its .hmn
    ''' files.
    ''' </summary>
    Public Sub SetWorkFolder(ByVal FolderPath As String)
        User.WorkFolder = FolderPath
        Build_Panel(FolderPath)
    End Sub

    ''' <summary>
    ''' Rewrites the currently open answer in place. Nothing is saved unless the score has bars,
    ''' IsLicense is set and the ID is not "LAYLA"; a score that has never been saved goes through
    ''' SaveAsFiles instead.
    ''' </summary>
    Public Sub Replace_Files()
        Try
            If Score.Bars > 0 And IsLicense And Not Score.ID = "LAYLA" Then
                If Score.FilePath = "" Then
                    SaveAsFiles()
                Else
                    Dim MPathName As New System.IO.FileInfo(Score.FilePath)
                    ' A file whose extension is ".hm" is never overwritten here: a notice is shown
                    ' and SaveAsFiles asks for a new name.
                    If MPathName.Extension = ".hm" Then
                        MessageBox.Show(fMessage.StringWord(317), fMessage.StringWord(62), MessageBoxButtons.OK)
                        SaveAsFiles()
                    Else
                        ' An empty Parent marks the open file as an exercise rather than an
                        ' answer, so rewriting it would replace the exercise; Add_Files stores a
                        ' new answer instead.
                        If Score.Parent = "" Then
                            Add_Files()
                            Exit Sub
                        Else
                            ' With Add False, ExercisesSave keeps Score.FilePath, grades the work
                            ' again and writes back to the same file.
                            ExercisesSave(Score.FilePath, False)
                            ' The exercise is looked for one folder above the answer's folder, by
                            ' the file name kept in Parent, so the list refreshes even when Parent
                            ' still holds an older location. Example: an answer
                            ' Work\Answer\Ex1_03.hmn whose Parent holds Old\Ex1.hmn gives
                            ' Work\Ex1.hmn.
                            Dim File As New System.IO.FileInfo(Score.Parent)
                            Dim ParentName As String = File.Name
                            Dim NewParent As String = MPathName.Directory.Parent.FullName & "\" & ParentName
                            ' Only when the exercise file exists there are its combo, count label
                            ' and, with IsUpdate True, its colAnswerG entry refreshed.
                            If My.Computer.FileSystem.FileExists(NewParent) Then Set_Answer(NewParent, True)
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            ' Any exception in the steps above is shown here; focus returns to fMain in both
            ' cases.
            MessageBox.Show(fMessage.StringWord(513) + ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Stores the open score as a new numbered answer of its exercise. The same guard as
    ''' Replace_Files applies, and files without a path or with the ".hm" extension go through
    ''' SaveAsFiles.
    ''' </summary>
    Public Sub Add_Files()
        Try
            If Score.Bars > 0 And IsLicense And Not Score.ID = "LAYLA" Then
                If Score.FilePath = "" Then
                    SaveAsFiles()
                Else
                    Dim MPathName As New System.IO.FileInfo(Score.FilePath)
                    If MPathName.Extension = ".hm" Then
                        MessageBox.Show(fMessage.StringWord(317), fMessage.StringWord(62), MessageBoxButtons.OK)
                        SaveAsFiles()
                    Else
                        Dim FileName As String
                        If Score.FilePath = "" Then
                            SaveAsFiles()
                        Else
                            ' With no Parent the open file is the exercise itself and the new
                            ' answer is made beside it; otherwise the open file is an answer and
                            ' its exercise is expected one folder up, under the name kept in
                            ' Parent.
                            If Score.Parent = "" Then
                                FileName = Score.FilePath
                            Else
                                Dim Name As String = My.Computer.FileSystem.GetName(Score.Parent)
                                Dim MysParent As String = MPathName.Directory.Parent.FullName & "\" & Name

                                If My.Computer.FileSystem.FileExists(MysParent) Then
                                    FileName = MysParent
                                    ' Parent is rewritten to the located path, so the answer about
                                    ' to be written records the exercise where it now is.
                                    Score.Parent = MysParent
                                Else
                                    ' Without the exercise there is nothing to attach an answer
                                    ' to, so the score is saved under a name the user picks.
                                    SaveAsFiles()
                                    Exit Sub
                                End If
                            End If
                            ' ExercisesSave returns the path it wrote, or "" when it did not write
                            ' (99 answers already, a failed write or an error); on "" the panel
                            ' and menus are left alone.
                            Dim AnswerPath As String = ExercisesSave(FileName, True)
                            If Not AnswerPath = "" Then
                                ' Refreshes the exercise's combo, count label and colAnswerG
                                ' entry, so the new answer is listed at once.
                                Set_Answer(FileName, True)
                                With frmBase
                                    .ReplaceRToolStripMenuItem.Enabled = True
                                    .SaveToolStripButton.ToolTipText = fMessage.StringWord(96)
                                    .ExeEditToolStripMenuItem.Visible = False
                                    .ExeEditToolStripSeparator.Visible = False
                                    .Message(fMessage.StringWord(470), Color.Black, False)
                                End With
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(fMessage.StringWord(513) + ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK)
        End Try
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Deletes the open file only when it is an answer; an exercise (empty Parent) gets an
    ''' information message and is kept. The confirmation box defaults to its second button, so
    ''' pressing Enter cancels.
    ''' </summary>
    Public Sub Delete_Files()
        Try
            If Score.Bars > 0 Then
                If Score.Parent = "" Then
                    MessageBox.Show(fMessage.StringWord(303), fMessage.StringWord(63), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    fMain.Select()
                    Exit Sub
                Else
                    If MessageBox.Show(fMessage.StringWord(304), fMessage.StringWord(63), MessageBoxButtons.OKCancel, _
                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then

                        Dim FilePathName As String = Score.FilePath
                        Dim MyFileName As String = Score.FileName
                        Dim Parent As String = Score.Parent

                        ' A file carrying the read-only attribute is reported and kept; SaveFiles
                        ' sets that attribute on top-level saves when User.ReadOnlySave is on.
                        Dim fa As System.IO.FileAttributes = System.IO.File.GetAttributes(FilePathName)
                        If (fa And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                            MessageBox.Show(fMessage.StringWord(474), fMessage.StringDisplay(78), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        My.Computer.FileSystem.DeleteFile(FilePathName)
                        ' After deletion the score is emptied (no bars, no areas), the score
                        ' picture is re-initialised while hidden and shown again, and the panel
                        ' list is rebuilt so the counts no longer include the deleted answer.
                        Score.Bars = 0
                        Score.AreaCount = 0
                        fMain.picScore.Visible = False
                        Score_Initialize(fMain.picScore, True)
                        fMain.picScore.Visible = True
                        Build_Panel(User.WorkFolder)

                        SetEdit(False)
                        If Parent = "" Then
                            Dim AnswerDirectory As String = FilePathName.Substring(0, FilePathName.Length - MyFileName.Length) & "Answer"
                            If My.Computer.FileSystem.DirectoryExists(AnswerDirectory) Then
                                Dim AnswerFiles As New Collection
                                For Each FName In My.Computer.FileSystem.GetFiles(AnswerDirectory, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                                    Dim hmnFile As New System.IO.FileInfo(FName)
                                    Dim ahmnName As String = hmnFile.Name
                                    If MyFileName = ahmnName.Substring(0, ahmnName.Length - 7) & ".hmn" Then

                                        AnswerFiles.Add(FName)
                                    End If
                                Next
                                If AnswerFiles.Count > 0 Then

                                    If MessageBox.Show(fMessage.StringWord(471) & CType(AnswerFiles.Count, String), fMessage.StringDisplay(78), MessageBoxButtons.YesNo, _
                                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                        For Each AnswerName In AnswerFiles
                                            My.Computer.FileSystem.DeleteFile(AnswerName)
                                        Next
                                    End If
                                End If
                            End If
                        End If
                        With frmBase
                            .Message(fMessage.StringWord(472), Color.Black, False)
                            .EditNewToolStripButtons(False)
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(fMessage.StringWord(513) + ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Lets the user pick a file and loads it. SaveCheck is asked first; when it returns False the
    ''' dialog is not shown and the open score stays.
    ''' </summary>
    Public Function OpenFiles() As Boolean
        Try
            If Not SaveCheck() Then Return False
            ' The dialog starts in the folder of the last file opened; before the first open it
            ' starts in this sample folder under DocFolderPath when that folder exists, else in
            ' DocFolderPath itself.
            Dim ExercisesFolder As String = DocFolderPath & "\Exercises\Vol1\01_Standard\01_Sample\01_Stage1"
            With Me.OpenFileDialog1
                If User.OpenFilePath = "" Then
                    If My.Computer.FileSystem.DirectoryExists(ExercisesFolder) Then
                        .InitialDirectory = ExercisesFolder
                    Else
                        .InitialDirectory = DocFolderPath
                    End If
                Else
                    .InitialDirectory = User.OpenFilePath
                End If

                .Filter = fMessage.StringWord(110)
                .FileName = ""
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim MyFile As New System.IO.FileInfo(.FileName)
                    ' The String overload handles and reports its own failures without raising, so
                    ' the folder is remembered and the panel highlights are cleared even when the
                    ' load failed.
                    OpenFiles(.FileName)
                    User.OpenFilePath = MyFile.DirectoryName
                    PanelReset()
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(fMessage.StringWord(513) + ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Asks for a target and writes the score as a new top-level file. It runs when the score
    ''' passes the same test as Replace_Files, or whenever fIndicator.btnMore is visible whatever
    ''' the other conditions. Returns the chosen path, or "" when not allowed, cancelled at either
    ''' prompt, or after an error.
    ''' </summary>
    Public Function SaveAsFiles() As String
        Dim MyFolder As String
        Dim MyFile As System.IO.FileInfo
        If (Score.Bars > 0 And IsLicense And Not Score.ID = "LAYLA") Or fIndicator.btnMore.Visible Then
            Try
                ' When the freeze button is shown and tagged "Freeze", the user has to confirm
                ' with OK, the default button, before the dialog opens.
                If frmBase.FreezeToolStripBtn.Visible And frmBase.FreezeToolStripBtn.Tag = "Freeze" Then
                    If MessageBox.Show(fMessage.StringWord(453), fMessage.StringDisplay(64), MessageBoxButtons.OKCancel, _
                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Cancel Then
                        Return ""
                    End If
                End If

                With Me.SaveFileDialog1
                    If User.SaveFilePath = "" Then
                        .InitialDirectory = DocFolderPath
                    Else
                        .InitialDirectory = User.SaveFilePath
                    End If

                    .Filter = fMessage.StringWord(110)
                    ' The score title is offered as the file name.
                    .FileName = Score.Title
                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                        MyFile = New System.IO.FileInfo(.FileName)
                        MyFolder = MyFile.DirectoryName
                        ' Path and name are set before SaveFiles runs and Parent is cleared, so
                        ' the written file counts as a top-level file: SaveFiles applies the
                        ' read-only option to it, and later opens and saves treat it as an
                        ' exercise rather than an answer.
                        Score.FilePath = .FileName
                        Score.FileName = MyFile.Name
                        Score.Parent = ""

                        User.SaveFilePath = MyFolder
                        ' The chosen folder also becomes the work folder, and the panels are
                        ' rebuilt from it so the saved exercise shows up in the list.
                        User.WorkFolder = MyFolder
                        SaveFiles(.FileName)
                        frmBase.lblTitle.Text = MyFile.Name
                        fIndicator.lblFilePath.Text = Score.FilePath
                        Build_Panel(MyFolder)
                        Return (.FileName)

                    End If
                End With
            Catch ex As Exception
                MessageBox.Show(fMessage.StringWord(513) + ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            End Try

        End If
        Return ""
    End Function

    ''' <summary>
    ''' Writes the whole score to FileName as binary records in exactly the order OpenFiles(String)
    ''' reads them: header, Score, then for chord labels, chords, notes, marks and ties an Integer
    ''' count followed by that many records. Returns True after the last record; on an error it
    ''' shows the message and returns False.
    ''' </summary>
    Private Function SaveFiles(ByVal FileName As String) As Boolean
        ' FreeFile hands out an unused file number; Finally closes it however the method ends.
        Dim FileNum As Integer = FreeFile()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' These header values go into every file; OpenFiles refuses files whose product name
            ' differs or whose versions are above 2 and 1.
            AppInfo.ProductName = "DeskTopHarmony"
            AppInfo.ProductVersion = 2
            AppInfo.FileVersion = 1
            FileOpen(FileNum, FileName, OpenMode.Binary, OpenAccess.Write)
            FilePut(FileNum, AppInfo)
            FilePut(FileNum, Score)
            ' Each count is written before its records so OpenFiles knows how many to read.
            FilePut(FileNum, colChordLabel.Count)

            For n = 1 To colChordLabel.Count
                Dim CLabel As ChordLabel = colChordLabel.Item(n)
                SetChordLabelPropaty(CLabel)
                FilePut(FileNum, cLabelPropaty)
            Next

            ' One count covers both chord groups, written as their sum; base chords (GetChord(n,
            ' False)) come before sub chords, and on load all of them go to cChord.Load in that
            ' order with nothing in the record telling the groups apart.
            Dim CountBase As Integer = cChord.ChordCount(False)
            Dim CountSub As Integer = cChord.ChordCount(True)
            Dim ChordCount As Integer = CountSub + CountBase
            FilePut(FileNum, ChordCount)

            For n = 1 To CountBase
                Dim Cd As Chord = cChord.GetChord(n, False)
                SetChordPropaty(Cd)
                FilePut(FileNum, cPropaty)
            Next

            For n = 1 To CountSub
                Dim Cd As Chord = cChord.GetChord(n, True)
                SetChordPropaty(Cd)
                FilePut(FileNum, cPropaty)
            Next

            ' Notes are written in colNotes order; NotePropatySet reads each one's values through
            ' cNote using the note's own nIndex.
            FilePut(FileNum, colNotes.Count)
            For n As Integer = 1 To colNotes.Count
                NotePropatySet(colNotes.Item(n).nIndex)
                FilePut(FileNum, nProp)
            Next

            ' Each mark is looked up again in SharpFlatPropatySet by its Index value before being
            ' copied into sfPropaty.
            FilePut(FileNum, colSharpFlat.Count)
            For n As Integer = 1 To colSharpFlat.Count
                SharpFlatPropatySet(colSharpFlat.Item(n).Index)
                FilePut(FileNum, sfPropaty)
            Next

            ' Each tie is written with its position n as its index, so ties come back numbered 1
            ' to the count whatever indexes they had before.
            FilePut(FileNum, colTies.Count)
            For n As Integer = 1 To colTies.Count
                SetTiePropaty(colTies.Item(n), n)
                FilePut(FileNum, TiePropaty)
            Next

            ' SetEdit(False) is reached only after every record was written; a failed write leaves
            ' it untouched.
            SetEdit(False)
            Return True
        Catch ex As Exception
            MessageBox.Show(fMessage.StringWord(513) + ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            FileClose(FileNum)
            If Score.Parent = "" Then
                If User.ReadOnlySave Then
                    Dim fa As System.IO.FileAttributes = System.IO.File.GetAttributes(FileName)
                    fa = fa Or System.IO.FileAttributes.ReadOnly
                    System.IO.File.SetAttributes(FileName, fa)
                End If
            Else

            End If
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Saves the open exercise work and returns the path written, or "" when nothing was written.
    ''' With Add True it first picks the next free answer name in the Answer subfolder beside
    ''' FileName; either way it grades the work into Score.Answer before calling SaveFiles. When
    ''' Score.IsExercises is off, or EditNewToolStripSeparator is visible, naming and grading are
    ''' both skipped and the score is written to FileName as given.
    ''' </summary>
    Public Function ExercisesSave(ByVal FileName As String, ByVal Add As Boolean) As String
        Dim MyFile As New System.IO.FileInfo(FileName)
        ExercisesSave = ""
        frmBase.Cursor = Cursors.WaitCursor
        Try
            With frmBase
                ' FinishKeyPress(True) runs before anything is read from the score for grading.
                .FinishKeyPress(True)
                If Score.IsExercises And Not .EditNewToolStripSeparator.Visible Then
                    If Add Then
                        ' A new answer records its exercise; Parent is set only when empty, so an
                        ' answer saved from another answer keeps the exercise it already names.
                        If Score.Parent = "" Then Score.Parent = FileName
                        Dim AnswerPath As String = MyFile.DirectoryName & "\Answer"
                        ' CreateDirectory does nothing when the folder already exists, so the
                        ' first answer creates it and later ones reuse it.
                        My.Computer.FileSystem.CreateDirectory(AnswerPath)
                        Dim MaxNumber As Integer = 0
                        ' Finds the highest number already used by answers of this exercise. Two
                        ' name forms count, each only when the stem left after stripping the
                        ' suffix, plus ".hmn", equals Score.FileName: a four-digit suffix such as
                        ' Ex1_0012.hmn (strip 9 characters, number at Length - 8) and a two-digit
                        ' one such as Ex1_07.hmn (strip 7, number at Length - 6).
                        For Each AnswerFileName In My.Computer.FileSystem.GetFiles(AnswerPath, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                            Dim AnswerFiles As New System.IO.FileInfo(AnswerFileName)
                            Dim AnswerName As String = AnswerFiles.Name
                            ' A .hmn name shorter than nine characters gives Substring a negative
                            ' length, which throws and ends the save in the Catch below.
                            If AnswerName.Substring(0, AnswerName.Length - 9) & ".hmn" = Score.FileName Then
                                Dim Answer As String = AnswerName.Substring(AnswerName.Length - 8, 4)
                                If IsNumeric(Answer) Then
                                    Dim na As Integer = CInt(Answer)
                                    If na > MaxNumber Then MaxNumber = na
                                End If
                            Else
                                If AnswerName.Substring(0, AnswerName.Length - 7) & ".hmn" = Score.FileName Then
                                    Dim Answer As String = AnswerName.Substring(AnswerName.Length - 6, 2)
                                    If IsNumeric(Answer) Then
                                        Dim na As Integer = CInt(Answer)
                                        If na > MaxNumber Then MaxNumber = na
                                    End If
                                End If
                            End If

                        Next
                        ' Two-digit numbering stops at 99: the save is refused with a message and
                        ' "" is returned.
                        If MaxNumber = 99 Then
                            MessageBox.Show(fMessage.StringWord(302), fMessage.StringWord(302), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Function
                        End If
                        ' The new name is the exercise name without its last four characters
                        ' (".hmn"), an underscore, the number padded to two digits, and ".hmn".
                        ' Example: Ex1.hmn with answers up to _03 gives Answer\Ex1_04.hmn.
                        Dim FSName As String = Score.FileName
                        MaxNumber += 1
                        FileName = AnswerPath & "\" & FSName.Substring(0, FSName.Length - 4) & "_" & Format(MaxNumber, "00") & ".hmn"
                        ' Score.FilePath now points at the answer, so a later Replace_Files
                        ' rewrites this answer and not the exercise.
                        Score.FilePath = FileName
                        MyFile = New System.IO.FileInfo(FileName)
                        .lblTitle.Text = MyFile.Name
                    End If
                    ' Grading inputs: RP is fMessage.CorrectCount, CheckNoteCount adds up
                    ' CurrentArea(n, "PitchNoteCount") over areas 1 to AreaCount, and
                    ' CheckNotePitchCount counts the areas for which fMain.CheckNotePitch returns
                    ' False.
                    Dim RP As Short = fMessage.CorrectCount
                    Dim AC As Integer = Score.AreaCount
                    Dim CheckNoteCount As Integer = 0
                    Dim CheckNotePitchCount As Integer = 0
                    For n = 1 To AC
                        CheckNoteCount += CurrentArea(n, "PitchNoteCount")
                        If Not fMain.CheckNotePitch(n) Then
                            CheckNotePitchCount += 1
                        End If
                    Next

                    ' A total equal to the area count (one per area) gives 0; exactly four per
                    ' area gives 3 when RP and the failing-area count are both 0, else 2; any
                    ' other total gives 3 when both are 0, 4 when RP is 0 but areas fail, and 1
                    ' otherwise. Example: 8 areas with 32 notes, RP 0 and one failing area give 2.
                    ' With no areas both totals are 0 and the first case wins, giving 0.
                    ' Set_Answer later counts 3 apart from 0, 1, 2 and 4.
                    Select Case CheckNoteCount
                        Case AC
                            Score.Answer = 0
                        Case AC * 4
                            If RP = 0 And CheckNotePitchCount = 0 Then
                                Score.Answer = 3
                            Else
                                Score.Answer = 2
                            End If
                        Case Else
                            If CheckNotePitchCount = 0 And RP = 0 Then
                                Score.Answer = 3
                            Else
                                If RP = 0 Then
                                    Score.Answer = 4
                                Else
                                    Score.Answer = 1

                                End If
                            End If
                    End Select
                End If

                ' SaveFiles reports its own errors; only a successful write sets the status
                ' message and the return value.
                If SaveFiles(FileName) Then
                    frmBase.Message(fMessage.StringWord(219), Color.Black, False) 'すべてのデータを交換しました。"
                    ExercisesSave = FileName
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(fMessage.StringWord(513) + ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            frmBase.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Loads a file written by SaveFiles, rebuilding chords, notes, marks and ties, then sets
    ''' title, menus, chord colours, tempo and license state from the loaded Score. Failures inside
    ''' the Try, a refused header included, run Finally and then the CheckOK = False branch, which
    ''' restores the view and returns without raising; the score may then be partly loaded.
    ''' </summary>
    Public Sub OpenFiles(ByVal FileName As String)
        Dim MyFile As New System.IO.FileInfo(FileName)
        Dim Len As Short
        Dim DataCount As Integer
        Dim UpVal As String

        Dim CheckOK As Boolean = True
        Dim FileNum As Integer
        Try
            FileNum = FreeFile()
            ' Playback is stopped first when its timer runs, and fMain stays hidden while objects
            ' are rebuilt.
            If fControl.TimerPlay.Enabled Then fControl.Stop_Music()
            fMain.Visible = False
            fMain.Cursor = Cursors.WaitCursor
            With frmBase
                .lblTitle.Text = ""
                If Not .lblMessage.Text = fMessage.StringWord(43) Then 'ファイルを開いています。しばらくお待ちください。
                    .Message(fMessage.StringWord(444), Color.Black, False)
                End If
                .Cursor = Cursors.WaitCursor
                .Refresh()
                .FinishKeyPress(True)
            End With
            FileOpen(FileNum, FileName, OpenMode.Binary, OpenAccess.Read)
            ' A different product-name string, a ProductVersion above 2 or a FileVersion above 1
            ' stops the load; Exit Try still passes through Finally, which closes the file, before
            ' the failure branch below.
            FileGet(FileNum, AppInfo)

            If AppInfo.ProductName <> "DeskTopHarmony" Then
                MsgBox(fMessage.StringWord(325)) '他のアプリケーションで作成されたファイルと思われます。"
                CheckOK = False
                Exit Try
            End If

            If AppInfo.ProductVersion > 2 Then
                MsgBox(fMessage.StringWord(326))
                CheckOK = False
                Exit Try
            End If
            If AppInfo.FileVersion > 1 Then
                MsgBox(fMessage.StringWord(327))
                CheckOK = False
                Exit Try
            End If

            ' The whole Score, arrays included, is replaced by the file's values before anything
            ' else is read, so every later step sees the loaded settings.
            FileGet(FileNum, Score)
            FileGet(FileNum, DataCount)

            ' Labels are staged in colChordLabelTemp under keys "1" to "n". It is filled before
            ' Score_Initialize and cleared right after it, or in Finally when a read fails, so it
            ' only carries data into that call.
            For n = 1 To DataCount
                FileGet(FileNum, cLabelPropaty)
                colChordLabelTemp.Add(cLabelPropaty, CStr(n))
            Next
            ' The chord collection is emptied before the stored chords are added one by one
            ' through cChord.Load.
            cChord.InitChordCollection(0)

            FileGet(FileNum, DataCount)
            For n = 1 To DataCount
                FileGet(FileNum, cPropaty)
                cChord.Load(cPropaty.Index, 0)
            Next
            ' Four ScorePlus flags are packed as decimal digits of Score.IntBoolean1: characters
            ' 8, 7, 6 and 5 of its text give ChangeKey, NotHarmony, MoreModulate and
            ' InternalChange, each True unless the digit is 2. Example: 100002322 reads 2, 2, 3,
            ' 2, so only MoreModulate is True. A positive value with fewer than nine digits makes
            ' Substring throw and fails the load; zero or less clears all four.
            If Score.IntBoolean1 > 0 Then
                UpVal = CType(Score.IntBoolean1, String)

                ScorePlus.ChangeKey = (CShort(UpVal.Substring(8, 1)) - 2) <> 0
                ScorePlus.NotHarmony = (CShort(UpVal.Substring(7, 1)) - 2) <> 0
                ScorePlus.MoreModulate = (CShort(UpVal.Substring(6, 1)) - 2) <> 0
                ScorePlus.InternalChange = (CShort(UpVal.Substring(5, 1)) - 2) <> 0
            Else
                ScorePlus.ChangeKey = False
                ScorePlus.NotHarmony = False
                ScorePlus.MoreModulate = False
                ScorePlus.InternalChange = False
            End If
            ' Both pictures are initialised from the loaded Score before any note is read, the
            ' chord picture first.
            Score_Initialize(fChord.picChord, False)
            Score_Initialize(fMain.picScore, InitialEdit)
            Application.DoEvents()

            colChordLabelTemp.Clear()
            Score.FilePath = FileName

            ' Notes, then marks, then ties: SharpFlatPropatyGet places each mark at
            ' cNote.LocationX of its linked note and GetTiePropaty takes both tied notes from
            ' colNotes, so all notes must be in place first. The order also has to match
            ' SaveFiles.
            FileGet(FileNum, DataCount)
            For n = 1 To DataCount
                FileGet(FileNum, nProp)
                NotePropatyGet(nProp)
            Next
            FileGet(FileNum, DataCount)

            For n = 1 To DataCount
                FileGet(FileNum, sfPropaty)
                SharpFlatPropatyGet(sfPropaty)
            Next

            FileGet(FileNum, DataCount)
            For n = 1 To DataCount
                FileGet(FileNum, TiePropaty)
                GetTiePropaty(TiePropaty, n)
            Next

        Catch ex As Exception
            MessageBox.Show(fMessage.StringWord(513) & ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)

            CheckOK = False
        Finally
            ' FileClose with no argument closes every file opened with FileOpen, the one opened
            ' above included.
            FileClose()
            colChordLabelTemp.Clear()
        End Try

        ' The failure path shows the read error, hides the progress bar, restores the cursors and
        ' shows fMain again; IsLicense and the menus are not touched, and the title label stays
        ' cleared.
        If Not CheckOK Then
            frmBase.Message(fMessage.StringWord(502), Color.Black, False) 'ファイルの読み込みが失敗しました。"
            frmBase.PrgBar.Visible = False
            frmBase.Cursor = Cursors.Default
            fMain.Cursor = Cursors.Default
            fMain.Visible = True
            fMain.Select()
            Exit Sub
        End If

        fIndicator.LFPath.Text = Score.Parent
        fIndicator.LFName.Text = Score.FileName

        frmBase.ToolStripMenuItemSave.Enabled = True
        ' An empty Parent marks an exercise: its title is shown, the new-edit buttons are switched
        ' off if showing, and Replace is disabled; an answer enables Replace and gets the other
        ' Save tooltip.
        If Score.Parent = "" Then
            frmBase.lblTitle.Text = Score.Title

            If frmBase.ToolStripbtnNew.Visible Then
                frmBase.EditNewToolStripButtons(False)
            End If
            frmBase.SaveToolStripButton.ToolTipText = fMessage.StringWord(97)
            frmBase.ReplaceRToolStripMenuItem.Enabled = False
        Else
            frmBase.ReplaceRToolStripMenuItem.Enabled = True
            frmBase.SaveToolStripButton.ToolTipText = fMessage.StringWord(96)
        End If

        ' CheckNotePitch runs once per area, 1 to AreaCount, after every note is loaded.
        For n As Integer = 1 To Score.AreaCount
            fMain.CheckNotePitch(n)
        Next

        With frmBase
            .AddAToolStripMenuItem.Enabled = True
            .lblTitle.Text = My.Computer.FileSystem.GetName(FileName)
            .StatusStrip1.Items(1).ToolTipText = FileName
            .PrgBar.Visible = False

            ' For exercises the two numeric controls are capped at the file's ChordAssistant and
            ' CorrectionLevel, so the user can lower but not raise them, and the menu items above
            ' the file's level are disabled. Example: ChordAssistant 1 selects the low item and
            ' disables middle and high. Values outside the listed cases leave every item enabled.
            If Score.IsExercises Then
                .LowLevelMenuItem.Enabled = True
                .MidLebelMenuItem.Enabled = True
                .HighLevelMenuItem.Enabled = True
                .PackageMenuItem.Enabled = True
                .RealTimeMenuItem.Enabled = True
                With fControl
                    .nudChordAssistant.Maximum = CDec(Score.ChordAssistant)
                    .nudChordAssistant.Value = CDec(Score.ChordAssistant)
                    .nudCorrection.Maximum = CDec(Score.CorrectionLevel)
                    .nudCorrection.Value = CDec(Score.CorrectionLevel)
                End With

                Select Case Score.ChordAssistant
                    Case 0
                        .NoAssistMenuItem.Select()
                        .LowLevelMenuItem.Enabled = False
                        .MidLebelMenuItem.Enabled = False
                        .HighLevelMenuItem.Enabled = False
                    Case 1
                        .LowLevelMenuItem.Select()
                        .MidLebelMenuItem.Enabled = False
                        .HighLevelMenuItem.Enabled = False
                    Case 2
                        .MidLebelMenuItem.Select()
                        .HighLevelMenuItem.Enabled = False
                    Case 3
                        .HighLevelMenuItem.Select()
                End Select

                Select Case Score.CorrectionLevel
                    Case 0
                        .NoCorrectMenuItem.Select()
                        .PackageMenuItem.Enabled = False
                        .RealTimeMenuItem.Enabled = False
                    Case 1
                        .PackageMenuItem.Select()
                        .RealTimeMenuItem.Enabled = False
                    Case 2
                        .RealTimeMenuItem.Select()
                End Select
                .FixedLengthFToolStripMenuItem.Checked = User.FixLength
            End If
        End With


        ' Colours each area's chord label: a chosen chord equal to cCorrect.CheckChord's is
        ' BlueViolet, a different one Magenta when the area has four pitch notes and Green
        ' otherwise; with no chord chosen and UserPlus.DisplayChord on, the checked chord, when
        ' above 0, is written in Green. Labels whose chord box is disabled keep their text and
        ' colour. colChordLabel must hold at least AreaCount labels.
        Dim cLabel As ChordLabel
        For n As Integer = 1 To Score.AreaCount

            cLabel = colChordLabel.Item(n)
            With cLabel
                If .EnabledChordBox Then
                    Dim Correctchord As Integer = cCorrect.CheckChord(.ChordIndex, n)
                    If .ChordIndex > 0 Then
                        .Text = fMessage.ChordName(CShort(.ChordIndex))

                        If .ChordIndex = Correctchord Then
                            .ForeColor = Color.BlueViolet
                        Else
                            If CurrentArea(n, "PitchNoteCount") = 4 Then
                                .ForeColor = Color.Magenta

                            Else
                                .ForeColor = Color.Green
                            End If
                        End If

                    Else
                        If UserPlus.DisplayChord Then
                            If Correctchord > 0 Then
                                cLabel.Text = fMessage.ChordName(CShort(Correctchord))
                                .ForeColor = Color.Green
                            End If
                        End If
                    End If
                End If
            End With
        Next

        With fChord

            .ToolStriplblKey.Text = ""
            ' The modulation combo is visible only for files whose ChangeKey flag is set.
            If ScorePlus.ChangeKey Then
                .ModulateToolStripComboBox.Visible = True
            Else
                .ModulateToolStripComboBox.Visible = False
            End If
        End With
        fMain.picScore.Visible = True
        ' All areas are corrected automatically only for answers (non-empty Parent) graded 1 or 2,
        ' with a correction level above 0 and a file name not starting with "Title".
        If Score.CorrectionLevel > 0 And Not MyFile.Name.Substring(0, 5) = "Title" And Not Score.Parent = "" And Score.Answer < 3 And Score.Answer > 0 Then

            cCorrect.Correct_All(True)
        End If

        ' A stored tempo of 0 or less shows as 120; the BPM label is written from the trackbar
        ' afterwards, so it shows the value actually applied.
        fControl.nudProgramChange.Value = CDec(Score.Instruments)
        If Score.Tempo > 0 Then
            fControl.trbTempo.Value = CInt(Score.Tempo)
        Else
            fControl.trbTempo.Value = 120
        End If
        MaxPosition = GetPosition(Score.RangeSopH, 4, 0)
        MinPosition = GetPosition(Score.RangeBasL, 1, 0)
        fControl.lblTempo.Text = "BPM=" + CType(fControl.trbTempo.Value, String)
        ' Score.Advice holds the number of an advice text as a string; an empty Advice, or an
        ' empty text for that number, falls back to message 316. A non-numeric Advice makes CInt
        ' throw, and this part runs outside the Try.
        If Not Score.Advice = "" Then
            If Not fMessage.Advice(CInt(Score.Advice)) = "" Then
                frmBase.Message(fMessage.Advice(CInt(Score.Advice)), Color.Black, False)
            Else
                frmBase.Message(fMessage.StringWord(316), Color.Black, False)
            End If
        Else
            frmBase.Message(fMessage.StringWord(316), Color.Black, False)
        End If

        ' IsLicense starts False and is decided by Score.ID. Its first five characters pick a
        ' family: "User_", "Lser_" and "Leur_" IDs are accepted only when Application.ProductName
        ' equals one particular edition string and are then checked against entry values or
        ' IsEntry; any other ID is matched whole against the volume IDs, each needing IsLicensekey
        ' on its setting and then IsEntry. CECheck collects the name of the entitlement that was
        ' missing, for the message below. An ID shorter than five characters makes Substring
        ' throw.
        IsLicense = False
        Dim Mes As String = fMessage.StringWord(330)
        Dim CECheck As String = ""
        Dim ID As String = Score.ID.Substring(0, 5)

        frmBase.lblLink.Text = fMessage.StringWord(348)
        ' lblLink.Tag steers the message further down: 0 shows Mes with the missing entitlement
        ' and the link, 3 shows Mes alone and hides the link. 3 is set whenever the running
        ' edition does not match the file's family.
        frmBase.lblLink.Tag = 0
        If ID = "User_" Then
            If Not Application.ProductName = "Desk Top Harmony CE" Then
                Mes = fMessage.StringWord(516)
                frmBase.lblLink.Tag = 3
            Else
                ' For "User_" files the file's EntryValue must not exceed the installed
                ' EntryValue.
                If Score.EntryValue <= EntryValue Then
                    IsLicense = True
                Else
                    CECheck = "CE Modulate"
                End If
            End If
        ElseIf ID = "Lser_" Then
            If Not Application.ProductName = "Desk Top Harmony CE" Then
                Mes = fMessage.StringWord(516)
                frmBase.lblLink.Tag = 3
            Else

                ' The rest of the ID after the five-character prefix decides which IsEntry checks
                ' apply; "Trial" is always accepted, and an unknown suffix stays unlicensed with
                ' CECheck empty.
                Dim ComIDs As String = Score.ID.Substring(5)
                Select Case ComIDs
                    Case "TTLEWING"
                        If IsEntry("CEL2") Then IsLicense = True Else CECheck = "CE Light+(PLUS)"
                    Case "TOMBLUES"
                        If IsEntry("CEL2") Or IsEntry("CEL1") Then IsLicense = True Else CECheck = "CE Light"
                    Case "Trial"
                        IsLicense = True
                End Select

            End If

        ElseIf ID = "Leur_" Then
            ' For "Leur_" files under another edition nothing changes here, so Mes keeps message
            ' 330 and lblLink.Tag stays 0.
            If Not Application.ProductName = "Desk Top Harmony LE" Then
            Else

                Dim ComIDs As String = Score.ID.Substring(5)
                Select Case ComIDs
                    Case "ENYOURED"
                        ' LightEntryValue works as a level: the first suffix needs more than 2,
                        ' the second more than 1, the third more than 0.
                        If LightEntryValue > 2 Then IsLicense = True Else CECheck = "LE V9 Plug in"
                    Case "OWSYOUWH"
                        If LightEntryValue > 1 Then IsLicense = True Else CECheck = "LE V7 Plug in"
                    Case "NKYDOBON"
                        If LightEntryValue > 0 Then IsLicense = True Else CECheck = "LE Inversion Plug in"
                    Case "Trial"
                        IsLicense = True
                End Select
            End If
        Else
            ' Whole-ID files need the main edition unless fIndicator.chkFree is checked.
            If Not Application.ProductName = "Desk Top Harmony 2" And Not fIndicator.chkFree.Checked Then
                Mes = fMessage.StringWord(515)
                frmBase.lblLink.Tag = 3
            Else
                Select Case Score.ID
                    Case "OKEDAWAY"
                        If IsLicensekey(My.Settings.Vol1STDLicense) Then
                            If IsEntry("STD1") Then IsLicense = True Else CECheck = "Vol.1 Standard"
                        Else
                            CECheck = "Vol.1 Standard"
                        End If
                    Case "NGROWING"
                        If IsLicensekey(My.Settings.Vol1PROLicense) Then
                            If IsEntry("PRO1") Then IsLicense = True Else CECheck = "Vol.1 Professional"
                        Else
                            CECheck = "Vol.1 Professional"
                        End If
                    Case "WNANDOUT"
                        If IsLicensekey(My.Settings.Vol1EXLicense) Then
                            If IsEntry("EX1") Then IsLicense = True Else CECheck = "Vol.1 EX"
                        Else
                            CECheck = "Vol.1 EX"
                        End If
                    Case "EHIGHWAY"
                        If IsLicensekey(My.Settings.Vol2STDLicense) Then
                            If IsEntry("STD2") Then IsLicense = True Else CECheck = "Vol.2 Standard"
                        Else
                            CECheck = "Vol.2 Standard"
                        End If
                    Case "THETRUTH"
                        If IsLicensekey(My.Settings.Vol2PROLicense) Then
                            If IsEntry("PRO2") Then IsLicense = True Else CECheck = "Vol.2 Professional"
                        Else
                            CECheck = "Vol.2 Professional"
                        End If
                    Case "OBESOSAD"
                        If IsLicensekey(My.Settings.Vol2EXLicense) Then
                            ' This ID sets no CECheck when refused, so its message carries no
                            ' entitlement name.
                            If IsEntry("EX2") Then IsLicense = True
                        End If
                    ' "LAYLA" is accepted here, but Replace_Files and Add_Files never save a score
                    ' with this ID, and SaveAsFiles does so only while fIndicator.btnMore is
                    ' visible.
                    Case "LAYLA"
                        IsLicense = True
                    Case Else
                        ' Any other ID is reported as unsupported, yet the score stays loaded and
                        ' unlicensed.
                        MessageBox.Show(fMessage.StringWord(326), fMessage.StringWord(301), MessageBoxButtons.OK)
                End Select
            End If
        End If
        ' Sample scores and the free checkbox override every check above.
        If Score.IsSample Or fIndicator.chkFree.Checked Then
            IsLicense = True
        End If

        ' Licensed scores show the comment link only when CommentURL is set. Unlicensed ones show
        ' Mes in red as lblLink.Tag says, and Tag 0 becomes 2 when BuyUrl is set.
        With frmBase
            If IsLicense Then
                Mes = ""
                If Not Score.CommentURL = "" Then
                    .lblLink.Text = fMessage.StringWord(411)
                    .lblLink.Visible = True
                    .lblLink.ToolTipText = Score.CommentURL
                Else
                    .lblLink.Visible = False
                End If
            Else
                If Not Score.ID = "LAYLA" Then
                    If Not Mes = "" Then
                        Select Case .lblLink.Tag
                            Case 0
                                .Message(Mes + fMessage.StringWord(517) + CECheck, Color.IndianRed, False)

                                .lblLink.Visible = True
                                If Not BuyUrl = "" Then .lblLink.Tag = 2
                            Case 1
                                .Message(Mes, Color.IndianRed, False)
                                .lblLink.Visible = True
                            Case 3
                                .Message(Mes, Color.IndianRed, False)
                                .lblLink.Tag = 0
                                .lblLink.Visible = False
                        End Select
                    End If
                Else
                    ' A "LAYLA" score ends up licensed even when the edition check above refused
                    ' it.
                    IsLicense = True
                End If
            End If
        End With
        Dim Composor, CopyText As String
        Composor = "" : CopyText = ""

        If Not Score.CreatorCopyright = "" Then
            Len = CShort(Score.CreatorCopyright.Substring(0, 2))
            Composor = Score.CreatorCopyright.Substring(2, Len)
            CopyText = Score.CreatorCopyright.Substring(Len + 2)
        End If

        With fIndicator
            ' KeyString's text is cut into five-character slots and slot User.LanguageMusical is
            ' shown with trailing spaces trimmed; with LanguageMusical 1 that is characters 5 to
            ' 9. Build_Panel and GetOldScore cut it the same way.
            .lblKeySignature.Text = .KeyString(Score.Tonality(0), _
               Score.IsMinor(0)).Substring(User.LanguageMusical * 5, 5).TrimEnd()

            .Display(Score.FileName, Score.FilePath, Score.Parent)
            .lblKeySignature.Visible = True
            .lblTitle.Text = Score.Title
            .txtComposer.Text = Composor
            .lblCopyright.Text = CopyText
            .txtCopyright.Text = Score.Copyright
            .UserCopyright.Text = My.Settings.UserID
            .lblFilePath.Text = Score.FilePath
            .txtLicense.Text = Score.ID
            .lblSample.Visible = Score.IsSample
            .lblCKey.Visible = ScorePlus.ChangeKey
            .lblInternalChange.Visible = ScorePlus.InternalChange
        End With
        With frmBase
            .Control_Lock(0)
            If .ToolStripbtnNew.Visible Then
                If CreatorsID(Score.Copyright) And Score.Parent = "" Then
                    .ExeEditToolStripMenuItem.Visible = True
                    .ExeEditToolStripSeparator.Visible = True

                Else
                    .EditNewToolStripButtons(False)
                    .ExeEditToolStripMenuItem.Visible = False
                    .ExeEditToolStripSeparator.Visible = False
                End If
            End If
        End With
        fMain.Visible = True
        fMain.Cursor = Cursors.Default
        frmBase.Cursor = Cursors.Default
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Copies every stored property of note Index from cNote into nProp for SaveFiles; this list
    ''' has to cover the same fields that NotePropatyGet restores.
    ''' </summary>
    Private Sub NotePropatySet(ByVal Index As Integer)
        With nProp
            .nArea = cNote.Area(Index)
            .nAreaForBar = cNote.AreaForBar(Index)
            .nBar = cNote.Bar(Index)
            .nBeat = cNote.Beat(Index)
            .nDot = cNote.Dot(Index)
            .nDuration = cNote.Duration(Index)
            .nEnabled = cNote.Enabled(Index)
            .nFixedVoice = cNote.FixedVoice(Index)
            .nHeight = cNote.Height(Index)
            .nIndex = cNote.NoteIndex(Index)
            .nLayer = cNote.Layer(Index)
            .nLinkItem = cNote.LinkItem(Index)
            .nLinkOther = cNote.LinkOther(Index)
            .nLinkValue = cNote.LinkValue(Index)
            .nLocationX = cNote.LocationX(Index)
            .nLocationY = cNote.LocationY(Index)
            .nLocked = cNote.Locked(Index)
            .nNotesName = cNote.NotesName(Index)
            .nPitchNumber = cNote.PitchNumber(Index)
            .nPosition = cNote.Position(Index)
            .nSlide = cNote.Slide(Index)
            .nSteps = cNote.Steps(Index)
            .nTag = cNote.Tag(Index)
            .nTieIndex = cNote.TieIndex(Index)
            .nTieIndexPre = cNote.TieIndexPre(Index)
            .nVisible = cNote.Visible(Index)
            .nVoice = cNote.Voice(Index)
            .nInt1 = cNote.Int1(Index)
            .nInt2 = cNote.Int2(Index)
            .nSing1 = cNote.Sing1(Index)
            .nSing2 = cNote.Sing2(Index)
            .nText1 = cNote.Text1(Index)
            .nText2 = cNote.Text2(Index)
            .nBol1 = cNote.Bol1(Index)
            .nBol2 = cNote.Bol2(Index)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds one note from its record and registers it: colNotes gets it under its index as
    ''' text, so a repeated index makes Collection.Add throw and fails the load, and enabled notes
    ''' are added to colAreaNotesIndex for their area.
    ''' </summary>
    Private Sub NotePropatyGet(ByVal n As NotePropaty)
        Dim Index As Integer = n.nIndex
        Dim NoteObject As New clsNotes(Index)

        colNotes.Add(NoteObject, CStr(Index))
        If n.nEnabled Then
            colAreaNotesIndex(n.nArea).Add(Index)
        End If
        ' cNote is pointed at the new note, so the indexed properties below act on it.
        cNote = NoteObject
        With cNote
            .Area(Index) = n.nArea
            .AreaForBar(Index) = n.nAreaForBar
            .Bar(Index) = n.nBar
            .Beat(Index) = n.nBeat
            .Dot(Index) = n.nDot
            .Duration(Index) = n.nDuration
            .Enabled(Index) = n.nEnabled
            .FixedVoice(Index) = n.nFixedVoice
            .Height(Index) = n.nHeight
            .Layer(Index) = n.nLayer
            ' Slide is set before LocationX because X is the area's X plus Slide; the stored X and
            ' Y are not used but recomputed from area and position, and Steps is then derived from
            ' that Y.
            .Slide(Index) = n.nSlide
            .LinkItem(Index) = n.nLinkItem
            .LinkOther(Index) = n.nLinkOther
            .LinkValue(Index) = n.nLinkValue
            .Position(Index) = n.nPosition
            .LocationX(Index) = NotesAreaX(.Area(Index)) + .Slide(Index)
            .LocationY(Index) = NotesAreaY(.Area(Index), CInt(.Position(Index)))
            .Locked(Index) = n.nLocked
            .NotesName(Index) = n.nNotesName
            .PitchNumber(Index) = n.nPitchNumber
            .Steps(Index) = GetSteps(.LocationY(Index))
            .Tag(Index) = n.nTag
            .TieIndex(Index) = n.nTieIndex
            .TieIndexPre(Index) = n.nTieIndexPre
            .Visible(Index) = n.nVisible
            .Voice(Index) = n.nVoice

            .Int1(Index) = n.nInt1
            .Int2(Index) = n.nInt2
            .Sing1(Index) = n.nSing1
            .Sing2(Index) = n.nSing2
            .Text1(Index) = n.nText1
            .Text2(Index) = n.nText2
            .Bol1(Index) = n.nBol1
            .Bol2(Index) = n.nBol2

            ' Only enabled notes are pasted onto the score.
            If .Enabled(Index) Then
                Note.Note_Paste(Index)
            End If

        End With
        ' MaxNotesIndex keeps the highest index loaded, so indexes handed out later, as
        ' GetOldNotes does by adding one to it, stay above every loaded note.
        If MaxNotesIndex < Index Then
            MaxNotesIndex = Index
        End If

    End Sub

    ''' <summary>
    ''' Copies one mark into sfPropaty for SaveFiles, looking it up in colSharpFlat by its Index
    ''' value; UpDown is narrowed to Short to fit the record.
    ''' </summary>
    Private Sub SharpFlatPropatySet(ByVal Index As Integer)
        Dim y As SharpFlat = colSharpFlat.Item(Index)
        With y
            sfPropaty.Area = .Area
            sfPropaty.Bar = .Bar
            sfPropaty.Enabled = .Enabled
            sfPropaty.Index = .Index
            sfPropaty.Layer = .Layer
            sfPropaty.LinkNote = .LinkNote
            sfPropaty.LocationX = .LocationX
            sfPropaty.LocationY = .LocationY
            sfPropaty.Locked = .Locked
            sfPropaty.Name = .Name
            sfPropaty.Position = .Position
            sfPropaty.Slide = .Slide
            sfPropaty.Steps = .Steps
            sfPropaty.UpDown = CShort(.UpDown)
            sfPropaty.Visible = .Visible
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds one mark and adds it to colSharpFlat under its Index as text. Its X is the linked
    ''' note's current X and its Y comes from area and position, so notes must be loaded first; the
    ''' stored X and Y are not used.
    ''' </summary>
    Private Sub SharpFlatPropatyGet(ByVal sf As SharpFlatPropaty)
        Dim y As New SharpFlat
        With y
            .Area = sf.Area
            .Bar = sf.Bar
            .Color = Brushes.Black
            .Enabled = sf.Enabled
            .Index = sf.Index
            .Layer = sf.Layer
            .Position = sf.Position
            .LinkNote = sf.LinkNote
            .LocationX = cNote.LocationX(.LinkNote)
            .LocationY = NotesAreaY(.Area, CInt(.Position))
            .Locked = sf.Locked
            .Name = sf.Name
            .Parent = fMain.picScore
            .Slide = sf.Slide
            .Steps = sf.Steps
            .UpDown = sf.UpDown
            .Visible = sf.Visible

            ' MaxSharpFlatIndex tracks the highest index, so GetOldNotes numbers new marks after
            ' it.
            If MaxSharpFlatIndex < .Index Then
                MaxSharpFlatIndex = .Index
            End If

            ' Before drawing, a visible enabled mark that shares X with an earlier one and lies
            ' less than 16 units away vertically is moved 6 units left, and the earlier mark's
            ' Layer is set to the new mark's Index. Example: an existing mark at Y 100 and a new
            ' one at Y 110 on the same X differ by 10, so the new one shifts. Only the first such
            ' mark is considered.
            If .Enabled And .Visible Then
                Dim y1 As SharpFlat

                For n As Integer = 1 To colSharpFlat.Count
                    y1 = colSharpFlat.Item(n)

                    With y1
                        If .Enabled And .Visible And .LocationX = y.LocationX And Math.Abs(.LocationY - y.LocationY) < 16 Then
                            y.LocationX -= 6
                            .Layer = y.Index
                            Exit For
                        End If
                    End With
                Next
                y.Draw(.Name, Brushes.Black, fMain.picScore, .LocationX, .LocationY)
            End If
        End With

        ' Disabled or hidden marks are kept in the collection too, only not drawn.
        colSharpFlat.Add(y, CStr(y.Index))
    End Sub

    ''' <summary>
    ''' Copies a chord label into cLabelPropaty for SaveFiles; the label's Tag must convert to
    ''' Integer, or CType throws and the save fails.
    ''' </summary>
    Private Sub SetChordLabelPropaty(ByVal cLabel As ChordLabel)
        cLabelPropaty.Area = cLabel.Area
        cLabelPropaty.ChordIndex = cLabel.ChordIndex
        cLabelPropaty.Enabled = cLabel.EnabledChordBox
        cLabelPropaty.Locked = cLabel.Locked
        cLabelPropaty.Steps = cLabel.Steps
        cLabelPropaty.Tag = CType(cLabel.Tag, Integer)
        cLabelPropaty.Text = cLabel.Text
        cLabelPropaty.HalfCadence = cLabel.HalfCadence
    End Sub

    ''' <summary>
    ''' Only the index is kept, matching ChordPropaty.
    ''' </summary>
    Private Sub SetChordPropaty(ByVal cChord As Chord)
        cPropaty.Index = CType(cChord.Index, Integer)
    End Sub

    ''' <summary>
    ''' Copies tie Index's values from the Ties object into TiePropaty; SaveFiles passes the tie's
    ''' position in colTies as Index, and that position is also saved as the tie's own index.
    ''' </summary>
    Private Sub SetTiePropaty(ByVal Tie As Ties, ByVal Index As Integer)
        With Tie
            TiePropaty.AreaE = .AreaE(Index)
            TiePropaty.AreaS = .AreaS(Index)
            TiePropaty.BeginBar = .BeginBar(Index)
            TiePropaty.BeginStep = .BeginStep(Index)
            TiePropaty.DegreeLength1 = .DegreeLength1(Index)
            TiePropaty.DegreeLength2 = .DegreeLength2(Index)
            TiePropaty.DegreeStart1 = .DegreeStart1(Index)
            TiePropaty.DegreeStart2 = .DegreeStart2(Index)
            TiePropaty.Enabled = .Enabled(Index)
            TiePropaty.Height = .Height(Index)
            TiePropaty.Index = Index
            TiePropaty.MultiSteps = .MultiSteps(Index)
            TiePropaty.NoteIndex1 = .NoteIndex1(Index)
            TiePropaty.NoteIndex2 = .NoteIndex2(Index)
            TiePropaty.Part = .Part(Index)
            TiePropaty.UL = .ULt(Index)
            TiePropaty.Width1 = .Width1(Index)
            TiePropaty.Width2 = .Width2(Index)
            TiePropaty.X1 = .X1t(Index)
            TiePropaty.X2 = .X2t(Index)
            TiePropaty.Y1 = .Y1t(Index)
            TiePropaty.Y2 = .Y2t(Index)

        End With
    End Sub

    ''' <summary>
    ''' Rebuilds one tie under key Index, then recomputes BeginStep and MultiSteps from the Y of
    ''' both tied notes rather than using the stored values: MultiSteps is True when GetSteps gives
    ''' different steps for the two notes. Enabled ties are drawn, so both notes must already be in
    ''' colNotes.
    ''' </summary>
    Private Sub GetTiePropaty(ByVal TieP As TiesPropaty, ByVal Index As Integer)
        Dim Tie As New Ties

        colTies.Add(Tie, CStr(Index))
        With Tie
            .AreaE(Index) = TieP.AreaE
            .AreaS(Index) = TieP.AreaS
            .BeginBar(Index) = TieP.BeginBar
            .BeginStep(Index) = TieP.BeginStep
            .DegreeLength1(Index) = TieP.DegreeLength1
            .DegreeLength2(Index) = TieP.DegreeLength2
            .DegreeStart1(Index) = TieP.DegreeStart1
            .DegreeStart2(Index) = TieP.DegreeStart2
            .Enabled(Index) = TieP.Enabled
            .Height(Index) = TieP.Height
            .MultiSteps(Index) = TieP.MultiSteps
            .NoteIndex1(Index) = TieP.NoteIndex1
            .NoteIndex2(Index) = TieP.NoteIndex2
            .Part(Index) = TieP.Part
            .TieIndex(Index) = TieP.Index
            .ULt(Index) = TieP.UL
            .Width1(Index) = TieP.Width1
            .Width2(Index) = TieP.Width2
            .X1t(Index) = TieP.X1
            .X2t(Index) = TieP.X2
            .Y1t(Index) = TieP.Y1
            .Y2t(Index) = TieP.Y2

            Dim n1 As clsNotes = colNotes(TieP.NoteIndex1)
            Dim n2 As clsNotes = colNotes(TieP.NoteIndex2)

            Dim Steps1 As Short = GetSteps(n1.LocationY(TieP.NoteIndex1))
            Dim Steps2 As Short = GetSteps(n2.LocationY(TieP.NoteIndex2))
            .BeginStep(Index) = Steps1

            If (Not Steps1 = Steps2) Then
                .MultiSteps(Index) = True
            Else
                .MultiSteps(Index) = False
            End If

            If (.Enabled(Index)) Then Module1.Tie.Draw_Tie(Index, .NoteIndex1(Index), .NoteIndex2(Index), fMain.picScore)
        End With
        ' MaxTieIndex tracks the highest loaded tie index.
        If MaxTieIndex < Index Then
            MaxTieIndex = Index
        End If
    End Sub

    Private Sub frmIO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub ToolStripbtnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Set_ExercisesFolder()

    End Sub

    ''' <summary>
    ''' Lets the user pick the exercise folder, starting at the current work folder or, when none is
    ''' set, at Exercises under the local application-data path; on OK the folder becomes the work
    ''' folder and the panels are rebuilt.
    ''' </summary>
    Public Sub Set_ExercisesFolder()
        Dim ExercisesFolder As String
        If Not User.WorkFolder = "" Then
            FolderBrowserDialog1.SelectedPath = User.WorkFolder
        Else
            FolderBrowserDialog1.SelectedPath = Application.LocalUserAppDataPath + "\Exercises"
        End If

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ExercisesFolder = FolderBrowserDialog1.SelectedPath
            User.WorkFolder = ExercisesFolder
            Build_Panel(ExercisesFolder)

        End If
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Refills the combo and count label of panel ComboID with the answers of exercise FileName;
    ''' ComboID must be a valid position in colcmbAnswer and colAnswerLabel. Unlike the two-argument
    ''' overload it leaves colAnswerG alone.
    ''' </summary>
    Private Sub Set_Answer(ByVal FileName As String)
        Dim cmbB As ComboBox = CType(colcmbAnswer.Item(ComboID), ComboBox)

        Dim MyFile As New System.IO.FileInfo(FileName)
        Dim AnswerPath As String = MyFile.DirectoryName & "\Answer"
        Dim AnswerFiles As New Collection
        ' AnswerSum(0) counts answers graded 0, 1, 2 or 4 and AnswerSum(1) those graded 3;
        ' together they pick the label colour.
        Dim AnswerSum(1) As Short

        If My.Computer.FileSystem.DirectoryExists(AnswerPath) Then
            For Each AnswerFileName In My.Computer.FileSystem.GetFiles(AnswerPath, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                Dim hmnFile As New System.IO.FileInfo(AnswerFileName)
                Dim ahmnName As String = hmnFile.Name
                Dim af As AnswerFile
                Dim a2 As Short = 0
                ' a2 is the suffix length to strip, 9 for a four-digit number and 7 for a
                ' two-digit one, tested in that order. Example: for Ex1_07.hmn the four characters
                ' at Length - 8 are "1_07", not numeric, so the two-digit test reads "07" and
                ' strips 7, leaving Ex1. With neither suffix a2 stays 0, and the answer then
                ' matches only an exercise named like it with a second ".hmn" added.
                If IsNumeric(ahmnName.Substring(ahmnName.Length - 8, 4)) Then
                    If ahmnName.Substring(0, ahmnName.Length - 9) & ".hmn" = MyFile.Name Then
                        a2 = 9
                    End If
                Else
                    If IsNumeric(ahmnName.Substring(ahmnName.Length - 6, 2)) Then
                        If ahmnName.Substring(0, ahmnName.Length - 7) & ".hmn" = MyFile.Name Then a2 = 7
                    End If
                End If
                If MyFile.Name = hmnFile.Name.Substring(0, hmnFile.Name.Length - a2) & ".hmn" Then

                    With af
                        .Parent = FileName
                        .CreateDate = hmnFile.LastWriteTime
                        .MyName = hmnFile.Name
                        .MyPathName = AnswerFileName
                    End With
                    AnswerFiles.Add(af)
                End If
            Next AnswerFileName
        End If
        ' Entry 0 is the unanswered placeholder; entries 1 onward follow AnswerFiles in the order
        ' the folder listing gave them, which cmbAnswer_SelectedIndexChanged relies on when it
        ' maps SelectedIndex to an AnswerFiles item.
        With cmbB
            .Items.Clear()
            .Items.Add(fMessage.StringWord(98)) '未回答"
            If AnswerFiles.Count > 0 Then
                Dim af As AnswerFile
                Dim MyItem As String
                For n = 1 To AnswerFiles.Count
                    af = CType((AnswerFiles.Item(n)), AnswerFile)
                    MyItem = ""
                    ' Len holds a file number; each answer is opened only to read its header and
                    ' score record, and FileClose() with no argument closes every open file. The
                    ' date is shown in the invariant format "yyyy/M/d H:mm".
                    Dim Len As Integer = FreeFile()
                    FileOpen(Len, af.MyPathName, OpenMode.Binary)
                    FileGet(Len, AppInfo)
                    FileGet(Len, ScorePro)
                    FileClose()
                    Select Case ScorePro.Answer
                        Case 0
                            MyItem = fMessage.StringWord(305) '正解"
                            AnswerSum(0) += 1
                        Case 1, 4
                            MyItem = fMessage.StringWord(306) '未回答"
                            AnswerSum(0) += 1
                        Case 2
                            MyItem = fMessage.StringWord(307) '果回答"
                            AnswerSum(0) += 1
                        Case 3
                            MyItem = fMessage.StringWord(315) '未完成"
                            AnswerSum(1) += 1
                    End Select
                    MyItem = CType(af.CreateDate, Date).ToString("yyyy/M/d H:mm", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " " & MyItem

                    .Items.Add(MyItem)
                Next

            End If
        End With
        ' The label shows the answer count: OrangeRed when any answer is graded other than 3,
        ' Green when every counted answer is graded 3, Black when none were counted.
        Dim lbl As Label = colAnswerLabel.Item(ComboID)
        With lbl
            .Text = CType(AnswerFiles.Count, String)
            If AnswerSum(0) > 0 Then
                .ForeColor = Color.OrangeRed
            Else
                If AnswerSum(1) > 0 Then
                    .ForeColor = Color.Green
                Else
                    .ForeColor = Color.Black
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same matching as the one-argument overload, but the combo and label are found by comparing
    ''' their panel's Tag, or the label's own Tag, with FileName as an exact string, so FileName
    ''' must be written like the paths Build_Panel stored. Returns the answers found, which
    ''' Build_Panel keeps in colAnswerG.
    ''' </summary>
    Private Function Set_Answer(ByVal FileName As String, ByVal IsUpdate As Boolean) As Collection
        Dim MyFile As New System.IO.FileInfo(FileName)
        Dim AnswerPath As String = MyFile.DirectoryName & "\Answer"
        Dim AnswerFiles As New Collection
        Dim AnswerSum(1) As Short

        If My.Computer.FileSystem.DirectoryExists(AnswerPath) Then
            For Each AnswerFileName In My.Computer.FileSystem.GetFiles(AnswerPath, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                Dim hmnFile As New System.IO.FileInfo(AnswerFileName)
                Dim ahmnName As String = hmnFile.Name
                Dim af As AnswerFile
                Dim a2 As Short = 0
                If IsNumeric(ahmnName.Substring(ahmnName.Length - 8, 4)) Then
                    If ahmnName.Substring(0, ahmnName.Length - 9) & ".hmn" = MyFile.Name Then
                        a2 = 9
                    End If
                Else
                    If IsNumeric(ahmnName.Substring(ahmnName.Length - 6, 2)) Then
                        If ahmnName.Substring(0, ahmnName.Length - 7) & ".hmn" = MyFile.Name Then a2 = 7
                    End If
                End If
                If MyFile.Name = hmnFile.Name.Substring(0, hmnFile.Name.Length - a2) & ".hmn" Then

                    With af
                        .Parent = FileName
                        .CreateDate = hmnFile.LastWriteTime
                        .MyName = hmnFile.Name
                        .MyPathName = AnswerFileName
                    End With
                    AnswerFiles.Add(af)
                End If
            Next AnswerFileName
        End If

        For Each cmbB As ComboBox In colcmbAnswer
            With cmbB
                If cmbB.Parent.Tag = FileName Then
                    .Items.Clear()
                    .Items.Add(fMessage.StringWord(98)) '未回答"
                    If AnswerFiles.Count > 0 Then
                        Dim af As AnswerFile
                        Dim MyItem As String
                        For n = 1 To AnswerFiles.Count
                            af = CType((AnswerFiles.Item(n)), AnswerFile)
                            MyItem = ""
                            Dim Len As Integer = FreeFile()
                            FileOpen(Len, af.MyPathName, OpenMode.Binary)
                            FileGet(Len, AppInfo)
                            FileGet(Len, ScorePro)
                            FileClose()
                            Select Case ScorePro.Answer
                                Case 0
                                    MyItem = fMessage.StringWord(305) '正解"
                                    AnswerSum(0) += 1
                                Case 1, 4
                                    MyItem = fMessage.StringWord(306) '未回答"
                                    AnswerSum(0) += 1
                                Case 2
                                    MyItem = fMessage.StringWord(307) '果回答"
                                    AnswerSum(0) += 1
                                Case 3
                                    MyItem = fMessage.StringWord(315) '未完成"
                                    AnswerSum(1) += 1
                            End Select

                            MyItem = CType(af.CreateDate, Date).ToString("yyyy/M/d H:mm", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " " & MyItem

                            .Items.Add(MyItem)
                        Next

                        ' A Collection offers no way to replace an item in place, so colAnswerG is
                        ' copied with the entry at this combo's Tag swapped for the new list and
                        ' then rebuilt. Build_Panel passes False because it appends the entry
                        ' itself right after the call.
                        If IsUpdate Then
                            Dim aCollection As New Collection
                            For x As Integer = 1 To colAnswerG.Count
                                If x = CType(cmbB.Tag, Integer) Then
                                    aCollection.Add(AnswerFiles)
                                Else
                                    aCollection.Add(colAnswerG.Item(x))
                                End If
                            Next
                            colAnswerG.Clear()
                            For x As Integer = 1 To aCollection.Count
                                colAnswerG.Add(aCollection.Item(x))
                            Next
                        End If
                    End If

                    ' Only the first combo whose panel matches is refilled.
                    Exit For
                End If

            End With
        Next
        For Each lbl As Label In colAnswerLabel
            With lbl
                If lbl.Tag = FileName Then
                    .Text = CType(AnswerFiles.Count, String)
                    ' AnswerSum is filled only in the combo loop above, so when no combo matched,
                    ' the label turns Black.
                    If AnswerSum(0) > 0 Then
                        .ForeColor = Color.OrangeRed
                    Else
                        If AnswerSum(1) > 0 Then
                            .ForeColor = Color.Green
                        Else
                            .ForeColor = Color.Black
                        End If
                    End If
                    Exit For
                End If
            End With
        Next
        Return AnswerFiles
    End Function

    ''' <summary>
    ''' Rebuilds the exercise list from FolderName's top-level .hmn files. Every old panel is
    ''' disposed and the combo, label and answer lists are cleared, so positions restart at 1. Each
    ''' file's header and score record are read; only exercises without a Parent get a panel, so
    ''' answers and other scores count toward the progress bar but are not listed.
    ''' </summary>
    Public Sub Build_Panel(ByVal FolderName As String)
        Dim MyName As String

        Dim i As Integer = 0
        Dim MyCount As Integer = 0
        Dim FileCount As Integer = 0
        Dim CheckCount As Integer = 0
        Try
            pnlBase.Visible = False
            Me.Cursor = Cursors.WaitCursor
            For Each IOP As Panel In colIOPanel
                IOP.Dispose()
            Next
            colIOPanel.Clear()
            Dim FileNum As Integer = FreeFile()
            colAnswerG.Clear()
            colcmbAnswer.Clear()
            colAnswerLabel.Clear()

            ' A first pass only counts the files, to size the progress bar.
            For Each FileN In My.Computer.FileSystem.GetFiles(FolderName, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                MyCount += 1
            Next

            With frmBase
                .lblLink.Visible = False
                .PrgBar.Maximum = MyCount
                .PrgBar.Value = 0
                .PrgBar.Visible = True
                .Message(fMessage.StringWord(519), Color.Black, False) 'ファイル・フォルダーを分析中"
            End With

            For Each MyFile In My.Computer.FileSystem.GetFiles(FolderName, FileIO.SearchOption.SearchTopLevelOnly, "*.hmn")
                FileOpen(FileNum, MyFile, OpenMode.Binary, OpenAccess.Read)
                Try
                    FileGet(FileNum, AppInfo)
                    FileGet(FileNum, ScorePro)
                Catch
                    ' A file whose header cannot be read gets no panel, and the rest are listed.
                    Continue For
                Finally
                    FileClose()
                End Try
                If ScorePro.IsExercises And ScorePro.Parent = "" Then
                    Dim IOPanel As New Panel
                    With IOPanel
                        pnlBase.Controls.Add(IOPanel)
                        .Parent = pnlBase
                        ' Each panel is pnlBase.Width - 22 wide and 50 high, and its Tag holds the
                        ' file path that double-click and the combo open. The label row sits at Y
                        ' 15 with height CInt(50 / 4) = 12 (12.5 rounds to even), and the combo
                        ' fills the lower half at Y 27, 21 high.
                        .Size = New System.Drawing.Size(pnlBase.Width - 22, 50)
                        .Margin = New System.Windows.Forms.Padding(2)
                        .BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                        .BackColor = Color.Lavender
                        .Tag = MyFile
                        .Show()
                    End With
                    colIOPanel.Add(IOPanel)


                    Dim Lable9 As New Label
                    With Lable9
                        .Parent = IOPanel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(IOPanel.Width - 6, 13)
                        .Location = New System.Drawing.Point(2, 2)
                        .BackColor = Color.Lavender
                        .Margin = New System.Windows.Forms.Padding(0)
                        ' With ExeName set the title reads ExeName, an underscore, then the score
                        ' title.
                        If Not ExeName = "" Then
                            MyName = ExeName & "_" & ScorePro.Title
                        Else
                            MyName = ScorePro.Title
                        End If
                        .Text = MyName
                        .Tag = MyFile
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(Lable9, MyFile)
                        .Show()
                    End With

                    Dim Lable1 As New Label
                    Dim Keys As String = fIndicator.KeyString(ScorePro.Tonality(0), _
                        ScorePro.IsMinor(0)).Substring(5 * User.LanguageMusical, 5).TrimEnd()

                    With Lable1
                        .Parent = IOPanel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(58, CInt(IOPanel.Height / 4))
                        .Location = New System.Drawing.Point(2, 15)
                        .BackColor = Color.Lavender
                        .Margin = New System.Windows.Forms.Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Text = Keys
                        .Tag = MyFile
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(Lable1, fMessage.StringWord(215) + Keys)
                        .Show()
                    End With

                    Dim Lable5 As New Label
                    With Lable5
                        .Parent = IOPanel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(30, CInt(IOPanel.Height / 4))
                        .Location = New System.Drawing.Point(60, 15)
                        .BackColor = Color.Lavender
                        .Margin = New System.Windows.Forms.Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Text = ScorePro.TimeSignature_Upper & "/" & ScorePro.TimeSignature_Lower
                        .Tag = MyFile
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(Lable5, .Text & " " & fMessage.StringWord(70)) '"拍子"
                        .Show()
                    End With

                    Dim Lable6 As New Label
                    With Lable6
                        .Parent = IOPanel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(20, CInt(IOPanel.Height / 4))
                        .Location = New System.Drawing.Point(90, 15)
                        .BackColor = Color.Lavender
                        .Margin = New System.Windows.Forms.Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Text = CType(ScorePro.Bars, String)
                        .Tag = MyFile
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(Lable6, fMessage.StringWord(216) & CType(ScorePro.Bars, String)) '"小節"
                        .Show()
                    End With

                    Dim Lable7 As New Label
                    With Lable7
                        .Parent = IOPanel
                        .AutoSize = False
                        .Size = New System.Drawing.Size(10, CInt(IOPanel.Height / 4))
                        .Location = New System.Drawing.Point(110, 15)
                        .BackColor = Color.Lavender
                        .Margin = New System.Windows.Forms.Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        Dim MyWord As String
                        Dim MyText As String
                        ' Only entry 0 of IsBase decides the letter: "B" with one tooltip word,
                        ' "S" with the other.
                        If ScorePro.IsBase(0) Then
                            MyWord = fMessage.StringWord(104) 'Musical sheet"
                            MyText = "B"
                        Else
                            MyWord = fMessage.StringWord(107) 'Hear "
                            MyText = "S"
                        End If
                        .Text = MyText
                        .Tag = MyFile
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        ToolTipIO.SetToolTip(Lable7, MyWord & (fMessage.StringWord(217)))
                        .Show()

                    End With
                    ' i counts panels from 1 and becomes the combo's Tag; it equals the combo's
                    ' position in colcmbAnswer, colAnswerLabel and colAnswerG because each of
                    ' those gets exactly one entry per panel.
                    i += +1

                    Dim cmbB As New ComboBox

                    With cmbB
                        IOPanel.Controls.Add(cmbB)
                        .Parent = IOPanel
                        .Size = New Size(IOPanel.Width - 6, CInt(IOPanel.Height / 2 - 4))
                        .Location = New Point(2, CInt(IOPanel.Height / 2 + 2))
                        .BackColor = cmbAnswerColor
                        .FlatStyle = FlatStyle.Flat
                        .TabStop = False
                        .Cursor = Cursors.Hand
                        ' DropDownList allows only choosing listed entries; the combo starts with
                        ' the placeholder and Set_Answer fills the rest below.
                        .DropDownStyle = ComboBoxStyle.DropDownList
                        .Tag = i
                        .Items.Add(fMessage.StringWord(98))
                        colcmbAnswer.Add(cmbB)
                        AddHandler .SelectedIndexChanged, AddressOf cmbAnswer_SelectedIndexChanged
                        AddHandler .DropDownClosed, AddressOf cmbAnswer_DropDownClosed
                        .Show()
                    End With

                    Dim lbl As New Label
                    With lbl
                        .Parent = IOPanel
                        .AutoSize = False
                        ' The count label takes the rest of the row from X 120, the title label's
                        ' width minus 118. Example: pnlBase 300 wide gives a 278 panel, a 272
                        ' title and a 154 count label.
                        .Size = New System.Drawing.Size(Lable9.Width - 118, CInt(IOPanel.Height / 4))
                        .Location = New System.Drawing.Point(120, 15)
                        .BackColor = Color.Lavender
                        .Margin = New System.Windows.Forms.Padding(0)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Tag = MyFile
                        AddHandler .DoubleClick, AddressOf Label_DoubleClick
                        AddHandler .Click, AddressOf Label_Click
                        colAnswerLabel.Add(lbl)
                        .Show()
                    End With
                    Dim AnswerFiles As New Collection
                    ' Set_Answer fills this panel's combo and label and returns its answers, which
                    ' are stored in colAnswerG at the same position as the combo.
                    AnswerFiles = Set_Answer(MyFile, False)
                    ToolTipIO.SetToolTip(lbl, fMessage.StringWord(218) + CType(AnswerFiles.Count, String))
                    colAnswerG.Add(AnswerFiles)
                    CheckCount += 1
                End If
                FileCount += 1
                frmBase.PrgBar.Value = FileCount
                Application.DoEvents()
            Next MyFile

        Catch ex As Exception
            MessageBox.Show(fMessage.StringWord(513) + ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            frmBase.PrgBar.Visible = False
            frmBase.Message("", Color.Black, False)
            Me.Cursor = Cursors.Default
            pnlBase.Visible = True
        End Try

    End Sub

    Private Sub Label_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lbl As Label = CType(sender, Label)
        ' Declining to discard unsaved work cancels the open, as in the other open paths.
        If Not SaveCheck() Then Exit Sub
        ' The clicked label's panel is highlighted, the path in its Tag is opened and every combo
        ' selection is cleared; setting SelectedIndex to -1 raises the change handler, which
        ' ignores -1.
        PanelColor(lbl)
        OpenFiles(CType(lbl.Tag, String))

        For n As Integer = 1 To colcmbAnswer.Count
            Dim cmbB As ComboBox = CType(colcmbAnswer.Item(n), ComboBox)
            cmbB.Text = ""
            cmbB.SelectedIndex = -1

        Next

        fMain.Select()
    End Sub

    Private Sub Label_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Opens the file picked in an answer combo. SelectedIndex -1, set whenever code clears combos,
    ''' is ignored; if SaveCheck returns False the choice is undone, which re-enters this handler
    ''' with -1.
    ''' </summary>
    Private Sub cmbAnswer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmbB As ComboBox = CType(sender, ComboBox)
        If cmbB.SelectedIndex >= 0 Then
            If Not SaveCheck() Then
                cmbB.SelectedIndex = -1
                Exit Sub
            End If

            If Not cmbB.Text = "" Then
                Dim MyFile As String
                ' Entry 0, the placeholder, opens the exercise itself from the panel's Tag; entry
                ' k opens item k of the colAnswerG list at the combo's Tag, which Set_Answer built
                ' in the same order as the entries. ComboID is set only when an answer is picked.
                If cmbB.SelectedIndex > 0 Then
                    Dim cAnswer As New Collection
                    cAnswer = CType(colAnswerG(cmbB.Tag), Collection)
                    ComboID = CType(cmbB.Tag, Integer)
                    Dim afile As AnswerFile = CType(cAnswer.Item(cmbB.SelectedIndex), AnswerFile)
                    MyFile = afile.MyPathName
                Else
                    MyFile = CType(cmbB.Parent.Tag, String)
                End If

                ' A missing file is reported and nothing else changes; the other combos keep their
                ' selection.
                If My.Computer.FileSystem.FileExists(MyFile) Then
                    OpenFiles(MyFile)
                Else
                    MessageBox.Show(fMessage.StringWord(469), fMessage.StringDisplay(77), MessageBoxButtons.OK)
                    Exit Sub
                End If

                PanelColor(cmbB)

                ' The first file opened this way stops Timer1's blinking, restores every combo
                ' colour and sets User.FileOpened.
                If Timer1.Enabled Then
                    For Each cmb As ComboBox In colcmbAnswer
                        cmb.BackColor = cmbAnswerColor
                    Next
                    Timer1.Enabled = False
                    User.FileOpened = True
                End If

            End If

            ' Clears every other combo, so only the picked one keeps a selection.
            For n As Integer = 1 To colcmbAnswer.Count
                Dim cmb As ComboBox = CType(colcmbAnswer.Item(n), ComboBox)
                If cmb.Tag <> cmbB.Tag Then
                    cmb.Text = ""
                    cmb.SelectedIndex = -1
                End If
            Next

        End If

    End Sub

    Private Sub cmbAnswer_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Paints every panel with cmbAnswerColor and then the panel holding sender in orange;
    ''' PanelReset uses Lavender instead.
    ''' </summary>
    Private Sub PanelColor(ByVal sender As Object)
        Dim pnl As Panel = CType(sender.Parent, Panel)
        Dim cmbB As ComboBox = CType(pnl.Controls.Item("cmbAnswer"), ComboBox)
        For n As Integer = 1 To colIOPanel.Count
            Dim pn As Panel = colIOPanel.Item(n)
            pn.BackColor = cmbAnswerColor
        Next
        pnl.BackColor = Color.Orange
    End Sub

    ''' <summary>
    ''' Returns all panels to Lavender and clears every combo selection; OpenFiles() calls it after
    ''' a dialog open so no panel looks selected.
    ''' </summary>
    Private Sub PanelReset()
        For n As Integer = 1 To colIOPanel.Count
            Dim pn As Panel = colIOPanel.Item(n)
            pn.BackColor = Color.Lavender
        Next
        For n As Integer = 1 To colcmbAnswer.Count
            Dim cmbB As ComboBox = CType(colcmbAnswer.Item(n), ComboBox)
            cmbB.Text = ""
            cmbB.SelectedIndex = -1

        Next

    End Sub

    Private Sub ToolStripbtnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Delete_Files()

    End Sub

    Private Sub pnlBase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBase.Click
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Translates the older score header in OldScore into Score for file fName: time signature,
    ''' bars, key, mode, title and advice come from OldScore, voice ranges from User, and both
    ''' assistance and correction levels are fixed at 2. AreaCount is beats times bars, e.g. 4 beats
    ''' and 8 bars give 32 areas.
    ''' </summary>
    Private Sub GetOldScore(ByVal fName As String)
        Dim MyFile As New System.IO.FileInfo(fName)

        Score.Answer = 0
        Score.TimeSignature_Lower = OldScore.TimeMother
        Score.TimeSignature_Upper = OldScore.TimeChild
        Score.Bars = OldScore.Bars
        Score.AreaCount = CShort(Score.TimeSignature_Upper * Score.Bars)
        Score.ChordAssistant = 2
        Score.CorrectionLevel = 2
        Score.FileName = MyFile.Name
        Score.Height = 0
        Score.Instruments = 0
        Score.IsExercises = True
        ' The per-area arrays get indexes 0 to AreaCount and every entry takes the same key and
        ' mode, since OldScoreData carries only one of each.
        ReDim Score.IsMinor(Score.AreaCount)
        ReDim Score.IsBase(Score.AreaCount)
        ReDim Score.Tonality(Score.AreaCount)

        For n = 0 To Score.AreaCount
            Score.IsMinor(n) = (OldScore.IsMinor <> 0)
            Score.IsBase(n) = (OldScore.IsBase <> 0)
            Score.Tonality(n) = OldScore.Key
        Next
        Score.RangeAltH = User.RangeAltH
        Score.RangeAltL = User.RangeAltL
        Score.RangeBasH = User.RangeBasH
        Score.RangeBasL = User.RangeBasL
        Score.RangeSopH = User.RangeSopH
        Score.RangeSopL = User.RangeSopL
        Score.RangeTnrH = User.RangeTnrH
        Score.RangeTnrL = User.RangeTnrL
        Score.Resolution = 1
        Score.StepCount = 0
        Score.StepWidth = 0
        Score.Title = OldScore.EXName
        Score.Parent = ""
        Score.Advice = OldScore.EXAdvice
        Score.Width = 0
        frmBase.lblTitle.Text = Score.Title
        ' Chord numbering starts at 0 for major and 1000 for minor, because CType(True, Integer)
        ' is -1 and is negated here. For each old chord n1 is raised until cChord.Load(n1, 1)
        ' returns True, so the chords take the next indexes Load accepts.
        Dim n1 As Integer = (-CType(Score.IsMinor(0), Integer)) * 1000
        For n = 1 To OldScore.ChordCount
            Do
                n1 += 1
            Loop Until cChord.Load(n1, 1)
        Next
        fIndicator.lblKeySignature.Text = fIndicator.KeyString(Score.Tonality(0), _
                Score.IsMinor(0)).Substring(5 * User.LanguageMusical, 5).TrimEnd()
    End Sub

    ''' <summary>
    ''' Maps an old duration number to the new value: 1, 2, 4, 8 and 16 become their reciprocals (8
    ''' gives 0.125), 0.75 and 1.5 swap, 3 gives 0.375, 6 gives 0.1875, 12 gives 0.0833, and
    ''' anything else gives 0.
    ''' </summary>
    Private Function GetNewDuration(ByVal OldDuration As Single) As Single
        Select Case OldDuration
            Case 1, 2, 4, 8, 16
                Return 1 / OldDuration
            Case 0.75F
                Return 1.5F
            Case 1.5F
                Return 0.75F
            Case 3
                Return 0.375F
            Case 6
                Return 0.1875F
            Case 12
                Return 0.0833F
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Turns the older label in OldProp into a note for LabelType 0, or records its Tag as an old
    ''' chord for LabelType 2; other types are ignored. Each note takes the next index after
    ''' MaxNotesIndex.
    ''' </summary>
    Private Function GetOldNotes() As Boolean
        Select Case OldProp.LabelType
            Case 0
                MaxNotesIndex += 1
                Dim Index As Integer = MaxNotesIndex
                Dim NoteObject As New clsNotes(Index)
                Dim NotesName As String = OldProp.Tag
                Dim Location As PictureBox = fMain.picScore
                colNotes.Add(NoteObject, CStr(Index))

                cNote = NoteObject
                With NoteObject
                    .Area(Index) = OldProp.AbsTime
                    ' Bar and beat come from the area number: with 4 beats per bar, area 7 gives
                    ' bar (6 \ 4) + 1 = 2 and beat 6 Mod 4 + 1 = 3.
                    .Bar(Index) = CInt((.Area(Index) - 1) \ OldScore.TimeChild) + 1
                    .AreaForBar(Index) = CShort((.Area(Index) - 1) Mod OldScore.TimeChild + 1)

                    .Beat(Index) = .AreaForBar(Index)
                    .Enabled(Index) = OldProp.Visible
                    .LinkItem(Index) = CInt(OldProp.LinkItem)
                    .NotesName(Index) = OldProp.Caption
                    .Tag(Index) = OldProp.Caption
                    .Voice(Index) = 0
                    .Visible(Index) = True
                    .PitchNumber(Index) = OldProp.StdNoteNum
                    ' Old note numbers above 16 are shifted by 19 and the others by 10, so 17
                    ' becomes 36 and 16 becomes 26.
                    If OldProp.AbsNoteNum > 16 Then
                        .Position(Index) = CShort(OldProp.AbsNoteNum + 19)
                    Else
                        .Position(Index) = CShort(OldProp.AbsNoteNum + 10)
                    End If
                    .LocationX(Index) = NotesAreaX(.Area(Index))
                    .LocationY(Index) = NotesAreaY(.Area(Index), CInt(.Position(Index)))
                    ' A leading "L" in the Tag locks the note, and the rest of the Tag is the old
                    ' duration for GetNewDuration, e.g. "L4" gives 0.25. A remainder that is not a
                    ' number makes CSng throw.
                    If NotesName.Substring(0, 1) = "L" Then
                        .Locked(Index) = True
                    Else
                        .Locked(Index) = False
                    End If
                    .Duration(Index) = GetNewDuration(CSng(NotesName.Substring(1)))
                    ' When HalfCheck returns a mark name, a SharpFlat is created at the note's
                    ' place, linked both ways (the mark's LinkNote is the note index, the note's
                    ' LinkItem the mark index) and drawn.
                    Dim Half As String = HalfCheck(.PitchNumber(Index))
                    If Not Half = "" Then
                        MaxSharpFlatIndex += 1
                        Dim Y As New SharpFlat
                        With Y
                            .Area = NoteObject.Area(Index)
                            .Bar = NoteObject.Bar(Index)
                            .Color = Brushes.Black
                            .Enabled = True
                            .Index = MaxSharpFlatIndex
                            .LinkNote = Index
                            .LocationX = NoteObject.LocationX(Index)
                            .LocationY = NoteObject.LocationY(Index)
                            .Locked = False
                            .Name = Half
                            .Parent = fMain.picScore
                            .Position = NoteObject.Position(Index)
                            .Steps = NoteObject.Steps(Index)
                            .Visible = True
                            cSharpFlat.Draw(Half, Brushes.Black, fMain.picScore, NoteObject.LocationX(Index), NoteObject.LocationY(Index))
                        End With
                        colSharpFlat.Add(Y, CStr(MaxSharpFlatIndex))
                        .LinkItem(Index) = MaxSharpFlatIndex
                    End If
                End With
            Case 2
                colOldChord.Add(OldProp.Tag)
        End Select

    End Function

    ''' <summary>
    ''' Works out the accidental text an old pitch needs in the score's key, using only area 0.
    ''' ArrayTonality is scanned from 0 to 59: a pitch equal to an entry gives "". At the first
    ''' entry above the pitch, a minor score compares the entry below it with ArrayDefaultTonality
    ''' and a major score the entry itself, returning "N", "n" or "#" for minor and "/", "n" or "b"
    ''' for major. A pitch above every entry gives "".
    ''' </summary>
    Private Function HalfCheck(ByVal PitchNumber As Short) As String
        Dim ReturnValue As String = ""
        Dim i As Integer = 0
        Dim Half As Short = CType((Score.Tonality(i) * 7 + _
            CType(Score.IsMinor(i), Integer) * 3), Short)
        Dim HalfData As String = ""
        For n = 0 To 59
            If ArrayTonality(n) = PitchNumber Then
                HalfData = ""
                Exit For
            End If
            If ArrayTonality(n) > PitchNumber Then
                If Score.IsMinor(i) Then
                    If ArrayTonality(n - 1) > ArrayDefaultTonality(n - 1) Then
                        ReturnValue = "N"
                    Else
                        If ArrayTonality(n - 1) < ArrayDefaultTonality(n - 1) Then
                            ReturnValue = "n"
                        Else
                            ReturnValue = "#"
                        End If
                    End If

                Else
                    If ArrayTonality(n) < ArrayDefaultTonality(n) Then
                        ReturnValue = "/"
                    Else
                        If ArrayTonality(n) > ArrayDefaultTonality(n) Then
                            ReturnValue = "n"
                        Else
                            ReturnValue = "b"
                        End If
                    End If
                End If
                HalfData = ReturnValue
                Exit For
            End If

        Next
        Return HalfData
    End Function

    Private Sub RefleshToolStripbtn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Reflesh_ExercisesFolder()

    End Sub

    ''' <summary>
    ''' Rebuilds the panels from the current work folder, or shows a message when none is set.
    ''' </summary>
    Public Sub Reflesh_ExercisesFolder()
        If Not User.WorkFolder = "" Then
            Build_Panel(User.WorkFolder)
        Else
            MessageBox.Show(fMessage.StringWord(213), fMessage.StringWord(301), MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub NaviToolStripBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fNavi As New frmNavi
        fNavi.ShowDialog()
    End Sub


    ''' <summary>
    ''' Blinks all answer combos between OldLace and cmbAnswerColor, switching on every tick through
    ''' the static counter; it stops itself when there are no combos, and
    ''' cmbAnswer_SelectedIndexChanged stops it after the first file opened.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Static i As Short
        If colcmbAnswer.Count > 0 Then
            i += CShort(1)
            For n As Integer = 1 To colcmbAnswer.Count
                Dim cmb As ComboBox = CType(colcmbAnswer(n), ComboBox)
                If i Mod 2 = 0 Then
                    cmb.BackColor = Color.OldLace
                Else
                    cmb.BackColor = cmbAnswerColor
                End If
            Next
        Else
            Timer1.Enabled = False
        End If
    End Sub

    Private Sub SaveStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fIO.Replace_Files()
    End Sub

End Class
