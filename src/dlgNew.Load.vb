' Fills the score-settings dialog on load. When the form's Tag is "Edit", the values come from the
' current Score and ScorePlus; for a new score they come from a saved settings file or from
' built-in defaults. The dialog then narrows its options by product name and entry level. The
' chord tree's check state is kept per mode in the two-element ColTreeViewCheck array, with
' element 1 for major and element 0 for minor: NodesSetCollection saves the tree into one element
' and TreeViewNodesSet restores it, both walking the tree in the same top, middle, leaf order.
' Switching between the major and minor radio buttons saves the outgoing mode's tree, refills the
' key list and restores the incoming mode's tree, while changing the time-signature numerator
' recalculates the resolution and bar limits.
Option Explicit On

Imports System.DirectoryServices
Imports System.IO

Partial Public Class dlgNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The form is hidden while its controls are filled and shown again in the outer Finally, so it
    ''' becomes visible even if an exception stops setup part way.
    ''' </summary>
    Private Sub dlgNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bolChordExpand As Boolean
        Dim shtStrong, shtOne, shtNode As Short
        Dim ptrChord As Chord
        Dim strFile As String
        Dim fnrTextFile As Integer
        Dim srdreadTextFile As System.IO.StreamReader
        Dim strSet As String
        Dim bolMajor As Boolean
        Dim strDefault As String
        Dim shtNodeCount As Short
        Dim intLoop, intLoopOuter As Integer
        Dim excData As Exception
        Dim msgMessage As frmMessage
        Dim i1, i2, i3, i4, lng5 As Integer
        Const srtMajor As Short = 0

        Try
            frmBase.Cursor = Cursors.WaitCursor
            Me.Visible = False
            ' Centres the form on the primary working area with integer division: a 1280-wide area
            ' and a 400-wide form give Left = 640 - 200 = 440.
            Me.Left = Screen.PrimaryScreen.WorkingArea.Width \ 2 - Me.Width \ 2
            Me.Top = Screen.PrimaryScreen.WorkingArea.Height \ 2 - Me.Height \ 2

            ' Index 1 holds the major tree snapshot and index 0 the minor one, matching the calls
            ' made in rbtMajor_CheckedChanged.
            ColTreeViewCheck(0) = New Collection()
            ColTreeViewCheck(1) = New Collection()

            If CurInsertArea > 0 Then 'どの和音記号にもカーソルが無いように
                frmBase.FinishKeyPress(True)
            End If

            'フォームオブジェクト等の文字種を設定
            msgMessage = fMessage
            ' Captions come from the shared message object by numeric index; the local reference
            ' is dropped once all captions are set.
            Me.lblTitle.Text = msgMessage.StringDisplay(67)
            Me.lblComposer.Text = msgMessage.StringDisplay(100)
            Me.lblCopyright.Text = msgMessage.StringDisplay(66)
            Me.grpBars.Text = msgMessage.StringWord(9)
            Me.grpTimeSignature.Text = msgMessage.StringWord(10)
            Me.grpResolution.Text = msgMessage.StringWord(11)
            Me.grpTonality.Text = msgMessage.StringWord(12) 'select Tonality
            Me.grpExercises.Text = msgMessage.StringWord(13) 'EXERCIZES
            Me.grpChord.Text = msgMessage.StringWord(16)
            Me.grpOthers.Text = msgMessage.StringDisplay(74)
            Me.grpID.Text = msgMessage.StringDisplay(29)
            Me.grpProduct.Text = msgMessage.StringDisplay(30)
            Me.lblChordAssistant.Text = msgMessage.StringWord(14)
            Me.lblCorrection.Text = msgMessage.StringWord(15)
            Me.chkExercises.Text = msgMessage.StringWord(13)
            Me.chkChangeKey.Text = msgMessage.StringDisplay(27)
            Me.chkNotHarmony.Text = msgMessage.StringDisplay(28)
            Me.chkMoreMod.Text = msgMessage.StringDisplay(31)
            Me.chkInternalChange.Text = msgMessage.StringDisplay(81)
            Me.rbtMajor.Text = msgMessage.StringWord(17)
            Me.rbtMinor.Text = msgMessage.StringWord(18)
            Me.rbtExeBass.Text = msgMessage.StringWord(104)
            Me.rbtExeSop.Text = msgMessage.StringWord(107)
            Me.lnkWhatsID.Text = msgMessage.StringDisplay(80)
            If Application.ProductName = "Desk Top Harmony 2" Then
                Me.grpCopyright.Text = msgMessage.StringDisplay(66)
            Else
                Me.grpCopyright.Text = msgMessage.StringDisplay(65)
            End If

            ' A Tag of "New" gives one window caption; any other Tag, including "Edit", gives the
            ' other.
            If Me.Tag = "New" Then
                Me.Text = msgMessage.StringWord(56)
            Else
                Me.Text = msgMessage.StringWord(52)
            End If
            msgMessage = Nothing

            ' The hide button follows the visibility of the indicator form's more button, and the
            ' height comes from the shared MeHeight value instead of the designer size.
            Me.btnHide.Visible = fIndicator.btnMore.Visible
            Me.Height = MeHeight

            ' The title comes from the score when the old-file panel is showing or when editing.
            ' Otherwise it is built from the user's last file name and counter: a previous name
            ' "Song" with counter 3 gives "Song3", and an empty previous name falls back to a
            ' fixed prefix.
            If pnlOldFile.Visible = True Then
                Me.txtTitle.Text = Score.Title
            ElseIf Me.Tag = "Edit" Then
                Me.txtTitle.Text = Score.Title
            Else
                ' A counter of 0 is raised to 1, so a first generated title ends in 1 rather than
                ' 0.
                If User.FileNumberDefault = 0 Then User.FileNumberDefault = 1
                If User.FileNameBefore = "" Then
                    Me.txtTitle.Text = "DTH File " & CStr(User.FileNumberDefault)
                Else
                    Me.txtTitle.Text = User.FileNameBefore & CStr(User.FileNumberDefault)
                End If
            End If

            If Me.Tag = "Edit" Then
                Me.nudBars.Value = Score.Bars
                Me.nudTimeUpper.Value = Score.TimeSignature_Upper
                ' Looks for the combo item equal to the stored denominator; if none matches, the
                ' current selection is left unchanged.
                For intLoop = 0 To Me.cmbTimeLower.Items.Count - 1
                    If Me.cmbTimeLower.Items.Item(intLoop) = Score.TimeSignature_Lower Then
                        Me.cmbTimeLower.SelectedIndex = intLoop
                        Exit For
                    End If
                Next
                ' Setting a radio button fires rbtMajor_CheckedChanged, which refills cmbTonality,
                ' so this must happen before the tonality index below is chosen.
                If Score.IsMinor(0) = True Then Me.rbtMinor.Checked = True Else Me.rbtMajor.Checked = True
                Me.nudResolution.Value = Score.Resolution
                ' CInt(True) is -1 in VB, so the index is 7 - Tonality for major and 6 - Tonality
                ' for minor. Major Tonality 0 gives 7 (C), 1 gives 6 (G) and -1 gives 8 (F); minor
                ' Tonality 0 gives 6 (a).
                Me.cmbTonality.SelectedIndex = CInt(7 + CInt(Score.IsMinor(0)) - Score.Tonality(0))

                Me.chkExercises.Checked = Score.IsExercises
                If Score.IsBase(0) = True Then Me.rbtExeBass.Checked = True Else Me.rbtExeSop.Checked = True

                Me.nudChordAssistant.Value = Score.ChordAssistant
                Me.nudCorrection.Value = Score.CorrectionLevel

                ' An ID stored with the five-character "User_" prefix is shown without it, so
                ' "User_abc" becomes "abc".
                If Score.ID.StartsWith("User_") Then
                    Me.txtID.Text = Score.ID.Substring(5)
                Else
                    Me.txtID.Text = Score.ID
                End If

                Dim strCollector As String = ""
                Dim strCopyright As String = ""
                If Score.CreatorCopyright <> "" Then
                    shtStrong = CShort(Score.CreatorCopyright.Substring(0, 2))
                    strCollector = Score.CreatorCopyright.Substring(2, shtStrong)
                    strCopyright = Score.CreatorCopyright.Substring(shtStrong + 2)
                End If
                Me.txtComposer.Text = strCollector
                Me.txtCopyrighter.Text = strCopyright
                Me.txtURL.Text = Score.CommentURL
                Me.txtAdvice.Text = Score.Advice
                Me.chkSample.Checked = Score.IsSample

                Me.chkChangeKey.Checked = ScorePlus.ChangeKey
                Me.chkNotHarmony.Checked = ScorePlus.NotHarmony
                Me.chkMoreMod.Checked = ScorePlus.MoreModulate
                Me.chkInternalChange.Checked = ScorePlus.InternalChange

                ' Rebuilds the tree's checks from the chords already in the score: each leaf is
                ' compared with every chord from cChord, and middle and top nodes are then checked
                ' and expanded from the leaf results.
                With Me.trvChord
                    lng5 = cChord.ChordCount(0)
                    ' Held True while these checks are set by code, and reset after the loops.
                    bolNodeCheckAuto = True

                    For i1 = 0 To .Nodes.Count - 1
                        For i2 = 0 To .Nodes(i1).Nodes.Count - 1
                            For i3 = 0 To .Nodes(i1).Nodes(i2).Nodes.Count - 1
                                For i4 = 1 To lng5
                                    ' A leaf matches when its Tag equals the chord's Index,
                                    ' lowered by 1000 in minor because CInt(True) is -1. Chord
                                    ' Index 12 therefore matches Tag 12 in major and Tag -988 in
                                    ' minor. The first match ends the search for that leaf.
                                    ptrChord = cChord.GetChord(i4, 0)
                                    '和音名で比較して、同名の和音を見つける
                                    If .Nodes(i1).Nodes(i2).Nodes(i3).Tag = CDbl(ptrChord.Index) + CInt(Score.IsMinor(0)) * 1000 Then
                                        '同名の和音が見つかればチェック
                                        .Nodes(i1).Nodes(i2).Nodes(i3).Checked = True
                                        shtNode = CShort(shtNode + 1)
                                        Exit For
                                    End If
                                Next

                            Next '4回目のNext
                            ' A middle node with any matched leaf is checked, but it is expanded
                            ' only when some of its leaves stayed unmatched (for example 2 of 4
                            ' matched). A fully matched middle node is counted in shtOne instead.
                            If shtNode > 0 Then 'Ａを除き１つでもあればチェック（ノードのチェック無しを許可しない為）
                                .Nodes(i1).Nodes(i2).Checked = True 'チェックを入れると checkイベントが起生 し、Treeview更新されます）
                                'nodeコレクションが１つなら、展開しない。～～～～～～
                                If .Nodes(i1).Nodes(i2).Nodes.Count > shtNode Then
                                    .Nodes(i1).Nodes(i2).Expand()
                                    bolChordExpand = True
                                Else
                                    shtOne = CShort(shtOne + 1)
                                End If
                                shtNode = 0
                            End If
                        Next '３回目のNext

                        '展開された下部のコレクションが2個以上なら、大項目を展開が正解（1個なら～～～～～～）
                        If shtOne > 0 Or bolChordExpand Then
                            ' A top node with any matched middle node is checked. It is expanded
                            ' when a middle node was expanded or when not every middle node was
                            ' fully matched, and both counters are then reset for the next top
                            ' node.
                            .Nodes(i1).Checked = True
                            If .Nodes(i1).Nodes.Count > shtOne Or bolChordExpand Then .Nodes(i1).Expand()
                            shtOne = 0
                            bolChordExpand = False
                        End If
                    Next '2回目のNext
                    bolNodeCheckAuto = False
                End With

                ' Resolution, time signature and tonality cannot be changed when editing an
                ' existing score.
                Me.grpResolution.Enabled = False
                Me.grpTimeSignature.Enabled = False
                Me.grpTonality.Enabled = False
            Else
                ' New mode: settings and both tree snapshots are loaded from InitNew2.txt in the
                ' per-user application data folder when that file exists; otherwise defaults are
                ' used.
                ColTreeViewCheck(0).Clear()
                ColTreeViewCheck(1).Clear()
                fnrTextFile = FreeFile()
                strFile = Application.UserAppDataPath & "\InitNew2.txt"

                If My.Computer.FileSystem.FileExists(strFile) Then
                    srdreadTextFile = New System.IO.StreamReader(strFile, System.Text.Encoding.Default)
                    With srdreadTextFile
                        Try
                            ' The file is read strictly line by line in a fixed order, so a line's
                            ' position decides which control it feeds. A failed conversion jumps
                            ' to the Catch, which leaves the controls read so far set and the rest
                            ' unchanged.
                            Me.nudBars.Value = CDec(.ReadLine())
                            Me.nudTimeUpper.Value = CDec(.ReadLine())
                            Me.cmbTimeLower.SelectedIndex = CInt(.ReadLine())
                            Me.nudResolution.Value = CDec(.ReadLine())
                            ' A True value on this line selects the minor button.
                            bolMajor = CBool(.ReadLine())
                            If bolMajor = True Then Me.rbtMinor.Checked = True Else Me.rbtMajor.Checked = True
                            Me.cmbTonality.SelectedIndex = CInt(.ReadLine())
                            Me.chkExercises.Checked = CBool(.ReadLine())
                            strSet = .ReadLine()
                            If CBool(strSet) = True Then Me.rbtExeBass.Checked = True Else Me.rbtExeSop.Checked = True
                            Me.nudChordAssistant.Value = CDec(.ReadLine())
                            Me.nudCorrection.Value = CDec(.ReadLine())
                            Me.txtCopyright.Text = .ReadLine()
                            Me.txtID.Text = .ReadLine()
                            Me.txtURL.Text = .ReadLine()
                            Me.txtAdvice.Text = .ReadLine()
                            Me.txtComposer.Text = .ReadLine()
                            Me.txtCopyrighter.Text = .ReadLine()
                            ' These two lines are read only to move past them.
                            strDefault = .ReadLine()
                            strDefault = .ReadLine()
                            Me.chkSample.Checked = CBool(.ReadLine())
                            Me.chkChangeKey.Checked = CBool(.ReadLine())
                            Me.chkNotHarmony.Checked = CBool(.ReadLine())
                            Me.chkMoreMod.Checked = CBool(.ReadLine())
                            Me.chkInternalChange.Checked = CBool(.ReadLine())
                            Me.chkInternalChange.Checked = CBool(.ReadLine())
                            Me.chkInternalChange.Checked = CBool(.ReadLine())
                            Me.chkInternalChange.Checked = CBool(.ReadLine())
                            Me.chkInternalChange.Checked = CBool(.ReadLine())
                            Me.chkInternalChange.Checked = CBool(.ReadLine())
                            ' Each snapshot is stored as a count line followed by that many
                            ' True/False lines, with the minor state (index 0) first and the major
                            ' state (index 1) second.
                            shtNodeCount = CShort(.ReadLine())
                            For intLoop = 1 To shtNodeCount
                                ColTreeViewCheck(0).Add(.ReadLine())
                            Next
                            shtNodeCount = CShort(.ReadLine())
                            For intLoop = 1 To shtNodeCount
                                ColTreeViewCheck(1).Add(.ReadLine())
                            Next

                            ' The loop calls TreeViewNodesSet exactly once: with 1 when major is
                            ' checked, because (1 = 1) = True matches, and with 0 when minor is
                            ' checked.
                            For intLoopOuter = srtMajor To srtMajor + 1
                                If (intLoopOuter = srtMajor + 1) = Me.rbtMajor.Checked Then Me.TreeViewNodesSet(CShort(intLoopOuter))
                            Next
                        Catch excData
                            ' The parse error is reported, and loading continues with whatever was
                            ' already set.
                            MessageBox.Show(excData.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Finally
                            ' The reader is closed whether or not parsing failed.
                            .Close()
                        End Try
                    End With
                Else
                    ' Without a settings file the score starts in major with a numerator of 4 and
                    ' the second denominator entry, and the exercise, assistance and chord
                    ' controls are disabled.
                    Me.nudChordAssistant.Value = User.ChordAssist
                    Me.nudCorrection.Value = User.CorrectLevel
                    Me.rbtMajor.Checked = True
                    Me.rbtExeBass.Checked = True
                    Me.nudTimeUpper.Value = 4
                    Me.cmbTimeLower.SelectedIndex = 1
                    Me.rbtExeBass.Enabled = False
                    Me.rbtExeSop.Enabled = False
                    Me.nudChordAssistant.Enabled = False
                    Me.nudCorrection.Enabled = False
                    Me.lblChordAssistant.ForeColor = Color.Gray
                    Me.lblCorrection.ForeColor = Color.Gray
                    Me.grpChord.Enabled = False
                End If
                ' New scores always start with exercises checked.
                Me.chkExercises.Checked = True
            End If

            Me.txtCopyright.Text = My.Settings.UserID
            ' The extra-modulation option can only be used while the key-change option is checked.
            If Me.chkChangeKey.Checked = False Then Me.chkMoreMod.Enabled = False

            Me.chkExercises.Enabled = False

            ' Without the indicator's more button, two advanced options are hidden; because they
            ' are hidden, they are also unchecked further down.
            If fIndicator.btnMore.Visible = False Then
                Me.chkMoreMod.Visible = False
                Me.chkNotHarmony.Visible = False
            End If

            ' The ID group is hidden whenever the indicator's free check box is off.
            If fIndicator.chkFree.Checked = False Then
                Me.grpID.Visible = False

                If Application.ProductName = "Desk Top Harmony CE" And EntryValue < 3 Then Me.grpID.Visible = False
            End If

            Me.txtTitle.Focus()

            'Selection of Using Degree
            If My.Application.Info.ProductName = "Desk Top Harmony CE" Then
                Select Case EntryValue
                    Case 0
                        ' Bars are clamped to 4: a score of 0 or more than 4 bars gets 4, and 1 to
                        ' 4 is kept. The maximum is lowered afterwards, once the value already
                        ' fits.
                        If Score.Bars > 4 Or Score.Bars = 0 Then
                            Me.nudBars.Value = 4
                        ElseIf Score.Bars > 0 Then
                            Me.nudBars.Value = Score.Bars
                        End If
                        Me.nudChordAssistant.Value = 3
                        Me.nudCorrection.Value = 2
                        Me.nudTimeUpper.Value = 2
                        Me.nudTimeUpper.Enabled = False
                        Me.nudBars.Maximum = 4
                        Me.cmbTimeLower.SelectedIndex = 0
                        Me.cmbTimeLower.Enabled = False
                        Me.rbtMajor.Checked = True
                        Me.rbtMajor.Enabled = False
                        Me.rbtMinor.Enabled = False
                        ' Index 7 is the C entry of the major key list loaded by the radio
                        ' handler.
                        Me.cmbTonality.SelectedIndex = 7
                        Me.cmbTonality.Enabled = False

                        Me.grpResolution.Visible = False
                        Me.chkChangeKey.Visible = False
                        Me.chkMoreMod.Visible = False
                        Me.chkInternalChange.Visible = False
                        Me.chkNotHarmony.Visible = False
                    Case 1, 2
                        Me.chkChangeKey.Visible = False
                        Me.chkMoreMod.Visible = False
                        Me.chkInternalChange.Visible = False
                        Me.chkNotHarmony.Visible = False
                    Case 3
                        Me.chkMoreMod.Visible = False
                        Me.chkInternalChange.Visible = False
                        Me.chkNotHarmony.Visible = False
                    Case 4
                        Me.chkInternalChange.Visible = False
                        Me.chkNotHarmony.Visible = False
                End Select

            ElseIf My.Application.Info.ProductName = "Desk Top Harmony LE" Then
                If IsEntry("PL01") = False Then
                    Me.rbtMajor.Checked = True
                    Me.cmbTonality.SelectedIndex = 7
                    Me.grpTonality.Enabled = False
                End If

                Me.grpResolution.Visible = False
                Me.chkChangeKey.Visible = False
                Me.chkMoreMod.Visible = False
                Me.chkInternalChange.Visible = False
                Me.chkNotHarmony.Visible = False
                Me.grpCopyright.Visible = False
                Me.lnkWhatsID.Visible = False
            End If

            ' Every option hidden above is also unchecked, so a hidden setting cannot stay on from
            ' the file or the score.
            If Me.chkChangeKey.Visible = False Then Me.chkChangeKey.Checked = False
            If Me.chkMoreMod.Visible = False Then Me.chkMoreMod.Checked = False
            If Me.chkInternalChange.Visible = False Then Me.chkInternalChange.Checked = False
            If Me.chkNotHarmony.Visible = False Then Me.chkNotHarmony.Checked = False

            bolNodeCheckAuto = False

        Catch excData
            ' Any other setup failure is only reported; Finally still restores the main form's
            ' cursor and shows this dialog.
            MessageBox.Show(excData.Message)
        Finally
            frmBase.Cursor = Cursors.Default
            Me.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every numerator change, including the changes Load makes before the denominator
    ''' combo has text.
    ''' </summary>
    Private Sub nudTimeUpper_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudTimeUpper.ValueChanged
        'Upper,LowerのCommmand生成時以外にValueChangedが発生する
        Dim shtMaxResolution, shtResolution As Short
        Dim objLoad As Object

        'ComboBoxｲﾍﾞﾝﾄ発生を回避するため
        If cmbTimeLower.Text <> "" Then

            ' While the denominator text is empty, CShort would fail on it, so this step is
            ' skipped. The cap is 36 \ numerator, further limited to 16 \ denominator, so 4 over 4
            ' gives min(9, 4) = 4. A resolution above 1 that fits under the cap is kept; anything
            ' else becomes 1.
            shtResolution = Convert.ToInt16(Me.nudResolution.Value)
            shtMaxResolution = CShort(36 \ Convert.ToInt64(Me.nudTimeUpper.Value))
            If shtMaxResolution > 16 \ CShort(Me.cmbTimeLower.Text) Then shtMaxResolution = CShort(16 \ CShort(Me.cmbTimeLower.Text))
            If shtResolution > 1 And shtMaxResolution >= shtResolution Then
                Me.nudResolution.Value = CDec(shtResolution) 'JIS準拠の場合消す。
            Else
                Me.nudResolution.Value = 1 'JIS準拠
            End If
        End If

        ' The numerator sets the bar maximum: below 5 allows 48 bars, 5 or 6 allows 32, and 7 or
        ' more allows 16, so 3/4 permits 48. The comparisons are late-bound on an Object.
        objLoad = sender.value 'UpCast変換操作
        If objLoad < 5 Then
            Me.nudBars.Maximum = 48
        ElseIf objLoad < 7 Then
            Me.nudBars.Maximum = 32
        ElseIf objLoad > 6 Then
            Me.nudBars.Maximum = 16
        End If
    End Sub

    ''' <summary>
    ''' Handles both radio buttons, and a switch raises the event for each of them. Only the button
    ''' that is now checked acts: it saves the outgoing mode's tree, rebuilds the key list, then
    ''' restores its own snapshot, so the save has to come before ChangeTreeView and
    ''' TreeViewNodesSet run.
    ''' </summary>
    Private Sub rbtMajor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtMinor.CheckedChanged, rbtMajor.CheckedChanged
        Dim rtb As RadioButton
        rtb = DirectCast(sender, System.Windows.Forms.RadioButton)
        With Me.cmbTonality.Items
            ' Tag 1 fills the major key names, saving the minor tree into 0 and restoring 1; Tag 0
            ' does the reverse. Both lists run from the C# entry down to the Gb entry in the same
            ' order, so index 7 is C and index 6 is its relative a minor.
            If rtb.Tag = 1 And rtb.Checked Then
                NodesSetCollection(0)
                .Clear()
                .Add("Cis,C#")
                .Add("Fis,F#")
                .Add("H,B")
                .Add("E,E")
                .Add("A,A")
                .Add("D,D")
                .Add("G,G")
                .Add("C,C")
                .Add("F,F")
                .Add("B,Bb")
                .Add("Es,Eb")
                .Add("As,Ab")
                .Add("Des,Db")
                .Add("Ges,Gb")
                Me.cmbTonality.SelectedIndex = 7
                Me.ChangeTreeView(False)
                Me.TreeViewNodesSet(1)
            ElseIf rtb.Tag = 0 And rtb.Checked Then
                NodesSetCollection(1)
                .Clear()
                .Add("dis,D#m")
                .Add("gis,G#m")
                .Add("cis,C#m")
                .Add("fis,F#m")
                .Add("h,Bm")
                .Add("e,Em")
                .Add("a,Am")
                .Add("d,Dm")
                .Add("g,Gm")
                .Add("c,Cm")
                .Add("f,Fm")
                .Add("b,Bbm")
                .Add("es,Ebm")
                .Add("as,Abm")
                Me.cmbTonality.SelectedIndex = 6
                Me.ChangeTreeView(True)
                Me.TreeViewNodesSet(0)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Restores the tree's checks from ColTreeViewCheck(Major), reading its 1-based items in the
    ''' same top, middle, leaf order that NodesSetCollection writes. i2 is the running item
    ''' position, and the method returns as soon as the items run out before the tree does.
    ''' </summary>
    Private Sub TreeViewNodesSet(ByVal Major As Short)
        Dim bolChordExpand As Boolean
        Dim i1, i2, i3, i4, i5 As Integer
        Dim shtStrong, shtNode As Short
        With Me.trvChord
            If ColTreeViewCheck(Major).Count > 0 Then
                bolNodeCheckAuto = True
                For i1 = 0 To .Nodes.Count - 1
                    i2 += 1
                    If i2 > ColTreeViewCheck(Major).Count Then Exit Sub
                    .Nodes(i1).Checked = CBool(ColTreeViewCheck(Major).Item(i2))

                    For i3 = 0 To .Nodes(i1).Nodes.Count - 1
                        i2 += 1
                        If i2 > ColTreeViewCheck(Major).Count Then Exit Sub
                        .Nodes(i1).Nodes(i3).Checked = CBool(ColTreeViewCheck(Major).Item(i2))

                        For i4 = 0 To .Nodes(i1).Nodes(i3).Nodes.Count - 1
                            i2 += 1
                            If i2 > ColTreeViewCheck(Major).Count Then Exit Sub
                            .Nodes(i1).Nodes(i3).Nodes(i4).Checked = _
                                    CBool(ColTreeViewCheck(Major).Item(i2))
                            If .Nodes(i1).Nodes(i3).Nodes(i4).Checked = True Then shtNode += 1S
                        Next

                        ' A middle node is checked when all its leaves are, unchecked when none
                        ' are, and expanded when only some are, so 2 of 3 checked leaves expand
                        ' it. Fully checked middle nodes are counted in shtStrong.
                        If .Nodes(i1).Nodes(i3).Nodes.Count = shtNode Then
                            .Nodes(i1).Nodes(i3).Checked = True
                            shtStrong += 1S
                        Else
                            If shtNode = 0 Then
                                .Nodes(i1).Nodes(i3).Checked = False
                            Else
                                .Nodes(i1).Nodes(i3).Expand()
                                bolChordExpand = True
                            End If
                        End If
                        shtNode = 0
                    Next '3回目のNext

                    ' The top node follows the same rule using its middle nodes, except that any
                    ' partly checked middle node forces it to expand.
                    If bolChordExpand = True Then
                        .Nodes(i1).Expand()
                        bolChordExpand = False
                    Else
                        If .Nodes(i1).Nodes.Count = shtStrong Then
                            .Nodes(i1).Checked = True
                        Else
                            If shtStrong = 0 Then
                                .Nodes(i1).Checked = False
                            Else
                                .Nodes(i1).Expand()
                            End If
                        End If
                    End If
                    shtStrong = 0
                Next '2回目のNext
                bolNodeCheckAuto = False

            ElseIf Me.Tag <> "Edit" Then '新規の時、全展開
                For i5 = 0 To .Nodes.Count - 1
                    .Nodes(i5).Checked = True
                    .Nodes(i5).Expand()
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves the tree's current checks into ColTreeViewCheck(Major), one Boolean per node in top,
    ''' middle, leaf order. For example, one top node with two middle nodes of three leaves each
    ''' stores 1 + 2 + 6 = 9 items.
    ''' </summary>
    Private Sub NodesSetCollection(ByVal Major As Short)
        Dim intNodeL1, intNodeL2, intNodeL3 As Integer
        With Me.trvChord
            ColTreeViewCheck(Major).Clear()
            ' If the first top node is unchecked, nothing is stored, so the empty snapshot later
            ' makes TreeViewNodesSet use its new-score default.
            If .Nodes(0).Checked = True Then
                For intNodeL1 = 0 To .Nodes.Count - 1
                    ColTreeViewCheck(Major).Add(.Nodes(intNodeL1).Checked)
                    For intNodeL2 = 0 To .Nodes(intNodeL1).Nodes.Count - 1
                        ColTreeViewCheck(Major).Add(.Nodes(intNodeL1).Nodes(intNodeL2).Checked)
                        For intNodeL3 = 0 To .Nodes(intNodeL1).Nodes(intNodeL2).Nodes.Count - 1
                            ColTreeViewCheck(Major).Add(.Nodes(intNodeL1).Nodes(intNodeL2).Nodes(intNodeL3).Checked)
                        Next
                    Next
                Next
            End If
        End With
    End Sub

End Class
