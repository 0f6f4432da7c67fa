' Prepares the main window when it loads. It fills the primary screen's working area, loads the
' binary user settings record or fills in defaults, embeds the child forms without borders inside
' three split containers, and captions menus and toolbar buttons from fMessage's string tables. It
' also picks folders, help file, title and entry levels by product name. User is read first and
' then feeds the menu check, the licence text box and the packed option digits that fill UserPlus.
' The order matters because later layout reads sizes set just before it, and DocFolderPath must be
' set by the product branch before the folder and LocalLi.txt are touched.
Imports System.Text

Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Most of the setup sits in one Try, so a failure there is reported and the rest of that block
    ''' is skipped, but the form still opens. The Lang choice and the option-digit decoding come
    ''' after that Try, so an exception raised there leaves Load unhandled.
    ''' </summary>
    Private Sub frmBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' WorkingArea excludes the taskbar and docked bars, so the form is sized to the usable
            ' part of the primary screen only.
            Dim toBounds As Rectangle = Screen.PrimaryScreen.WorkingArea
            Me.Width = toBounds.Width
            Me.Height = toBounds.Height

            Dim fn2 As String
            Dim fn As Integer
            ' FreeFile hands out the next unused file number for the legacy VB file functions, and
            ' FileOpen, FileGet and FileClose below all share it.
            fn = FreeFile()
            ' UserAppDataPath is built from the company, product and version, so a different build
            ' looks in a different folder and starts from the defaults below.
            fn2 = Application.UserAppDataPath & "\User2.cfg"
            Try
                ' ユーザー設定ファイルの読み込み
                If My.Computer.FileSystem.FileExists(fn2) Then
                    ' Binary mode makes FileGet read User field by field in its declared layout,
                    ' so adding, removing or reordering fields in User changes how existing
                    ' User2.cfg files are read.
                    FileOpen(fn, fn2, OpenMode.Binary, OpenAccess.Read)
                    Try
                        FileGet(fn, User)
                    Finally
                        ' Closing in Finally releases the file number even when FileGet throws on
                        ' a short or corrupt file; the exception still reaches the Catch below.
                        FileClose(fn)
                    End Try
                    If False Then
                        User.LanguageDisplay = 0
                        If User.LanguageMusical = 2 Then
                            User.LanguageMusical = 1
                        End If
                    Else
                        ' For a loaded file the stored display language is overwritten with 1, the
                        ' same value a new file gets.
                        User.LanguageDisplay = 1
                    End If
                Else    ' 新規の設定ファイルの作成
                    User.Language = 1          ' Language Japanese
                    User.LanguageDisplay = 1   ' LanguageDisplay Japanese
                    ' Each voice gets a high and low pair with the high value above the low one.
                    ' These defaults exist only in memory at this point.
                    User.RangeAltH = 74
                    User.RangeAltL = 55
                    User.RangeBasH = 62
                    User.RangeBasL = 41
                    User.RangeSopH = 81
                    User.RangeSopL = 60
                    User.RangeTnrH = 69
                    User.RangeTnrL = 48
                    User.FixLength = False
                    User.LicenseString = "NNNNNN"
                    User.ChordAssist = 3
                    User.CorrectLevel = 2
                    ' Only the product named here starts with NoStartUp set; other products keep
                    ' the value User already held.
                    If Application.ProductName = "Desk Top Harmony 2" Then
                        User.NoStartUp = True
                    End If
                End If
                ' New Short(3) has upper bound 3, so the array holds four elements. It is filled
                ' from the running assembly's version on every load, replacing whatever the file
                ' held.
                User.AppVersion = New Short(3) {}
                With My.Application.Info.Version
                    User.AppVersion(0) = .Major
                    User.AppVersion(1) = .Minor
                    User.AppVersion(2) = .Build
                    User.AppVersion(3) = .Revision
                End With
            Catch ex As Exception
                ' The error is shown here with caption 301 and then rethrown. The outer Catch
                ' therefore shows a second box and skips all layout and localisation below.
                MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK)
                Throw
            End Try

            ' Both score arrays start with a single element at index 0, with that one key marked
            ' as not minor.
            ReDim Score.Tonality(0)
            ReDim Score.IsMinor(0)
            Score.IsMinor(0) = False
            If False Then
                SplashScreen1.Init("Starting")
            Else
                SplashScreen1.Init("起動中")
            End If

            Dim winW As Integer
            Dim winH As Integer
            winW = Screen.PrimaryScreen.WorkingArea.Width
            winH = Screen.PrimaryScreen.WorkingArea.Height
            MaxPosition = 53
            MinPosition = 7

            Dim cor As Single
            ' fMain gets three quarters of the client height. For example, a client height of 800
            ' gives cor = 600; as a Single it is converted when assigned to integer sizes below.
            cor = ClientRectangle.Height * 0.75

            ' This fills the client area below the toolbar with a 2 pixel gap. For a 1000 by 800
            ' client and a 25 pixel toolbar, the size is 1000 by 773.
            SplitContainer1.Size = New Size(ClientRectangle.Width, ClientRectangle.Height - ToolStrip1.Height - 2)
            ' SplitterDistance must lie between Panel1MinSize and Width minus Panel2MinSize, or
            ' its setter throws into the outer Catch. The minimum is set first, from fIndicator's
            ' width before fIndicator is resized further down.
            SplitContainer1.Panel1MinSize = SplitContainer1.Width - fIndicator.Width - 15

            ' With a 1000 pixel wide container and IndicatorWidth 200, the splitter lands at 785,
            ' leaving the right panel about IndicatorWidth wide.
            SplitContainer1.SplitterDistance = SplitContainer1.Width - IndicatorWidth - 15
            ' SplitContainer2's top panel is made tall enough for fMain's cor height plus the
            ' indicator strip that fControl occupies.
            SplitContainer2.SplitterDistance = cor + IndicatorHeight

            SplitContainer3.Panel2MinSize = SplitContainer3.Width - IndicatorWidth - 5

            SplitContainer3.SplitterDistance = SplitContainer3.Width - IndicatorWidth - 5


            With fControl
                ' TopLevel must be False before Parent is set, because adding a top-level form to
                ' a control's children throws.
                .TopLevel = False
                .Parent = SplitContainer3.Panel2
                ' No caption, as on Windows. Set after Parent, so Mono drops the manager that repaints on each click.
                .FormBorderStyle = FormBorderStyle.None
                .Top = 0
                .Left = 0
                .Height = IndicatorHeight
                .Width = SplitContainer1.Panel1.Width
                .Show()
            End With

            With fMain
                .TopLevel = False
                .Parent = SplitContainer3.Panel2
                .FormBorderStyle = FormBorderStyle.None
                ' fMain sits directly under fControl, so fControl's height has to be set before
                ' this line reads it. With IndicatorHeight 100, fMain starts at y = 100.
                .Top = fControl.Height
                .Left = 0
                .Width = SplitContainer3.Panel2.Width
                .Height = cor
                .Show()
            End With

            With fIndicator
                .TopLevel = False
                .Parent = SplitContainer3.Panel1
                .FormBorderStyle = FormBorderStyle.None
                .Location = New Point(0, 0)
                .Size = New Size(IndicatorWidth, IndicatorHeight)
                .Show()
            End With


            With fIO
                .TopLevel = False
                .Parent = SplitContainer1.Panel2
                .FormBorderStyle = FormBorderStyle.None
                .Location = New Point(0, 0)
                ' fIO is 10 pixels wider than the indicator and 20 shorter than its panel, and
                ' pnlBase is inset again. For IndicatorWidth 200 and a 700 pixel panel, fIO is 210
                ' by 680 and pnlBase is 200 by 662.
                .Size = New Size(IndicatorWidth + 10, SplitContainer1.Panel2.Height - 20)
                .pnlBase.Size = New Size(fIO.Width - 10, fIO.Height - 18)
                .Show()
            End With
            With fChord
                .TopLevel = False
                .Parent = SplitContainer3.Panel1
                .FormBorderStyle = FormBorderStyle.None
                ' fChord is stacked under fIndicator in the same panel, starting where the
                ' indicator's height ends.
                .Location = New Point(0, IndicatorHeight)
                .Size = New Size(IndicatorWidth, SplitContainer3.Panel1.Height - IndicatorHeight)
                .Show()
            End With

            With fMessage
                .TopLevel = False
                .Parent = SplitContainer2.Panel2
                .FormBorderStyle = FormBorderStyle.None
                .Location = New Point(0, 0)
                .Show()
                ' The size is applied after Show, leaving 23 pixels of the bottom panel uncovered.
                .Size = New Size(SplitContainer2.Panel2.Width, SplitContainer2.Panel2.Height - 23)
            End With

            ' Margins are in hundredths of an inch, so 20 is 0.2 inch. EnableMetric lets the
            ' dialog show and accept them in millimetres.
            With fPrint.PageSetupDialog1
                .EnableMetric = True
                .PageSettings.Margins.Left = 20
                .PageSettings.Margins.Top = 0
                .PageSettings.Margins.Right = 20
                .PageSettings.Margins.Bottom = 0
            End With
            ' This replaces the height set above with one measured from SplitContainer2's top
            ' panel, so fChord reaches that panel's bottom edge.
            fChord.Height = SplitContainer2.Panel1.Height - fChord.Top

            ' スプリットコンテナの移動、変更の処理の追加
            AddHandler SplitContainer1.SplitterMoved, AddressOf SplitContainer1_SplitterMoved
            ' These handlers, like the SplitContainer1 one above, are attached only after the
            ' splitter distances have been set by code, so the initial layout does not run them.
            AddHandler SplitContainer2.SplitterMoved, AddressOf SplitContainer2_SplitterMoved
            AddHandler SplitContainer3.SplitterMoved, AddressOf SplitContainer3_SplitterMoved
            AddHandler SplitContainer3.Resize, AddressOf SplitContainer3_Resize

            ' fix length メニューアイテムのチェック状態の設定
            If User.FixLength Then
                ' The checkmark follows the FixLength value loaded from file, or False for a new
                ' settings record.
                Me.FixedLengthFToolStripMenuItem.Checked = True
            Else
                Me.FixedLengthFToolStripMenuItem.Checked = False
            End If

            With fMessage
                ' Every caption and tooltip comes from fMessage by index, so changing the language
                ' tables relabels the UI without touching this code. Some indices are shared, such
                ' as 281 to 284 for both the voice menu and the one-part view submenu.
                ToolTip1.SetToolTip(fControl.nudChordAssistant, .StringWord(14))    ' Chord Judge
                ToolTip1.SetToolTip(fControl.nudCorrection, .StringWord(15))        ' Correct Level
                FileToolStripMenuItem.Text = .StringWord(220)                       '　　　&File
                ToolStripMenuItemNew.Text = .StringWord(221)                        '　　　　　New
                ToolStripMenuItemOpen.Text = .StringWord(222)                       '　　　　　 Open
                ToolStripMenuItemSave.Text = .StringWord(223)                       '　　　　　 Save
                ToolStripMenuItemSaveAs.Text = .StringWord(224)                     '　　　　　 Save As
                FileDeleteMenuItem.Text = .StringWord(225)                          '　　　　　 Delete
                ToolStripMenuPageSetUp.Text = .StringWord(226)                      '　　　　　Page SetUp
                ToolStripMenuItemPrint.Text = .StringWord(227)                      '　　　　　 Print
                ToolStripMenuItemExit.Text = .StringWord(228)                       '　　　　　 Exit
                ExeEditToolStripMenuItem.Text = .StringWord(229)                    '　　　＆Execute
                EditToolStripMenuItem.Text = .StringWord(230)                       '　　　　Edit
                SharpUToolStripMenuItem.Text = .StringWord(231)                     '　　　　 ♯ up
                FlatDToolStripMenuItem.Text = .StringWord(232)                      '　　　　 ♭ down
                DeleteNoteToolStripMenuItem.Text = .StringWord(233)                 '　　　　 ✕ note
                TieTToolStripMenuItem.Text = .StringWord(234)                       '　　　　 Tie note
                SelectSToolStripMenuItem.Text = .StringWord(235)                    '　　　　 Select
                FixedLengthFToolStripMenuItem.Text = .StringWord(236)               '　　　　 fix length
                CorrectMenuItem.Text = .StringWord(240)                             '　　　& Correct
                CorrectAllMenuItem.Text = .StringWord(241)                          '　　　　Correct All
                AssistantMenuItem.Text = .StringWord(242)                           '　　　　Assistant
                CorrectionLevelMenuItem.Text = .StringWord(243)                     '　　　　Correction Level
                HighLevelMenuItem.Text = .StringWord(244)                           '　　　　　High
                MidLebelMenuItem.Text = .StringWord(245)                            '　　　　　Mid
                LowLevelMenuItem.Text = .StringWord(246)                            '　　　　　Low
                NoAssistMenuItem.Text = .StringWord(247)                            '　　　　No Assistant
                RealTimeMenuItem.Text = .StringWord(248)                            '　　　　Real Time
                PackageMenuItem.Text = .StringWord(249)                             '　　　　All
                NoCorrectMenuItem.Text = .StringWord(250)                           '　　　　No Correct
                ExercisesMenuItem.Text = .StringWord(263)                           '　　　　Exercise
                ChordMenuItem.Text = .StringWord(264)                               '　　　　Chord
                PlayChordMenuItem.Text = .StringWord(265)                           '　　　　　Play
                ViewOnePartMenuItem.Text = .StringWord(266)                         '　　　　View One Part
                SopranoMenuItem.Text = .StringWord(284)                             '　　　　　　Soprano
                AltoMenuItem.Text = .StringWord(283)                                '　　　　　　Alto
                TenorMenuItem.Text = .StringWord(282)                               '　　　　　　Tenor
                BassMenuItem.Text = .StringWord(281)                                '　　　　　　Bass
                PlayPToolStripMenuItem.Text = .StringWord(251)                      '       Play
                PlayTopToolStripMenuItem.Text = .StringWord(252)                    '       Play Top
                PlayToolStripMenuItem.Text = .StringWord(253)                       '       Play
                PauseToolStripMenuItem.Text = .StringWord(254)                      '       Pause
                StopToolStripMenuItem.Text = .StringWord(255)                       '       Stop
                ToolTToolStripMenuItem.Text = .StringWord(261)                      '　　　　　tool T
                OptionOToolStripMenuItem.Text = .StringWord(262)                    '　　　　　Option O
                HelpHToolStripMenuItem.Text = .StringWord(271)                      '     Help H
                ContentsCToolStripMenuItem.Text = .StringWord(272)                  '     　Contents C
                IndexIToolStripMenuItem.Text = .StringWord(273)                     '     　Index I
                AddLicenseToolStripMenuItem.Text = .StringWord(274)                 '　　　Add License
                RemoveLicenseToolStripMenuItem.Text = .StringWord(275)              '　　　Remove License
                WebToolStripMenuItem.Text = .StringWord(277)                        '     　Web
                DeskTopHarmonySiteDToolStripMenuItem.Text = .StringWord(278)        '         Desk Top Harmony Site
                HarmonySiteHToolStripMenuItem.Text = .StringWord(279)               '         Harmony Site
                AboutAToolStripMenuItem.Text = .StringWord(276)                     '     　About Desk Top Harmony 2

                BassBToolStripMenuItem.Text = .StringWord(281)                      '　　　　B&ass
                TenorTToolStripMenuItem.Text = .StringWord(282)                     '　　　　&Tenor
                AltoAToolStripMenuItem.Text = .StringWord(283)                      '　　　　&Alto
                SopranoSToolStripMenuItem.Text = .StringWord(284)                   '　　　　S&oprano
                ReplaceRToolStripMenuItem.Text = .StringWord(285)                   '　　　　&Replace
                AddAToolStripMenuItem.Text = .StringWord(286)                       '　　　　&Add
                NaviToolStripMenuItem.Text = .StringWord(287)                       '　　　Help N

                FreezToolStripMenuItem.Text = .StringWord(256)                      '   Freeze Top V
                InitEditToolStripMenuItem.Text = .StringWord(257)                   '   Initialize Edit
                CompleteToolStripMenuItem.Text = .StringWord(258)                   '   Complete

                SetExercisesFolderMenuItem.Text = .StringWord(290)                  '　 Set ExercisesFolder
                RefreshFolderMenuItem.Text = .StringWord(291)                       '　 Refresh Folder

                If False Then
                    StandardPrintToolStripMenuItem.Text = .StringWord(292)              '   Standard Print
                Else
                    StandardPrintToolStripMenuItem.Text = .StringWord(288)              '   Standard Print
                End If

                CorrectPrintToolStripMenuItem.Text = .StringWord(293)               '   Correct Print

                ToolStripbtnNew.ToolTipText = .StringWord(56)                       ' New
                ToolStripButtonOpen.ToolTipText = .StringWord(57)                   ' Open
                SaveToolStripButton.ToolTipText = .StringWord(96)                   ' Save
                ToolStripButtonPrint.ToolTipText = .StringWord(88)                  ' Print
                ToolStripbtnCorrect.ToolTipText = .StringWord(20)                   ' Correct
                TieToolStripButton.ToolTipText = .StringWord(108)                   ' Tie Note
                SharpToolStripButton.ToolTipText = .StringWord(89)                  ' Sharp
                FlatToolStripButton.ToolTipText = .StringWord(90)                   ' Flat
                ToolStripBtnPlayTop.ToolTipText = .StringWord(91)                   ' Play top Voice
                ToolStripBtnPlay.ToolTipText = .StringWord(92)                      ' Play
                ToolStripBtnPause.ToolTipText = .StringWord(93)                     ' Pause
                ToolStripBtnStop.ToolTipText = .StringWord(94)                      '   Stop
                BassToolStripButton.ToolTipText = .StringWord(104)                  ' Bass
                TenorToolStripButton.ToolTipText = .StringWord(105)                 ' Tenor
                AltoToolStripButton.ToolTipText = .StringWord(106)                  ' Alto
                SopranoToolStripButton.ToolTipText = .StringWord(107)               ' Soprano
                NaviToolStripBtn.ToolTipText = .StringWord(32)                      ' Navigation

                ' These captions come from StringDisplay rather than StringWord, and the How to
                ' button uses index 63 for both its text and its tooltip.
                HowToToolStripButton.Text = .StringDisplay(63)                         ' How to
                HowToToolStripButton.ToolTipText = .StringDisplay(63)                  ' How to

                CompleteToolStripBtn.ToolTipText = .StringDisplay(69)               ' ☑


                KeyboardKToolStripMenuItem.Text = .StringDisplay(86)                ' Keyboard K
                KeyStartToolStripButton.ToolTipText = .StringDisplay(88)            ' Keyboards

                MonitorMToolStripMenuItem.Text = .StringDisplay(91)
                MonitorToolStripButton.ToolTipText = .StringDisplay(92)

                KeepPitchToolStripMenuItem.Text = .StringDisplay(93)
                KeepPitchToolStripButton.ToolTipText = .StringDisplay(94)

                RestCopyRToolStripMenuItem.Text = .StringDisplay(95)

                ChangeToRestCToolStripMenuItem.Text = .StringDisplay(96)
                RestMenuItem.Text = .StringDisplay(97)

                RestChangeToolStripMenuItem.Text = .StringDisplay(98)

                LocalKeyToolStripMenuItem.Text = .StringDisplay(99)
                LocalKeyToolStripMenuItem.Visible = False
            End With

            With My.Settings
                ' Upgrade copies user settings from a previous version's store. Clearing
                ' UpdateRequired and saving makes this block run once, until the flag is True
                ' again.
                If .UpdateRequired Then
                    .Upgrade()
                    .UpdateRequired = False
                    .UpdateDisplay = 0
                    ' A positive ExercisesVersion carried over by the upgrade marks User as having
                    ' a file opened.
                    If .ExercisesVersion > 0 Then
                        User.FileOpened = True
                    End If
                    .Save()
                End If
            End With
            fIndicator.txtLocalLisence.Text = User.TextID
            ' The visibility is copied before the product branch below changes ToolStripbtnNew, so
            ' it reflects the button's state at this moment, not the product's final choice.
            fIndicator.txtLocalLisence.Visible = ToolStripbtnNew.Visible

            ' Both calls run before the product branch, which then queries IsEntry for each
            ' licence code.
            Entry_to_Redistry()
            Entry_to_Settings()
            Dim str As String = My.Application.Info.ProductName
            ' The product name selects folders, help file and server path suffixes. ftpFol and
            ' htpFol are appended to, not assigned, so each run of Load adds another suffix. A
            ' name matching no branch leaves all of these and AppTitle unchanged.
            If str = "Desk Top Harmony 2" Then
                If User.NoHowToDisplay = False Then
                    HowToToolStripButton.Visible = True
                    HowToToolStripSeparator.Visible = True
                End If
                NaviToolStripBtn.Visible = True
                NaviToolStripMenuItem.Visible = True
                NaviToolStripSeparator.Visible = True
                NaviToolStripSeparatorMenu.Visible = True
                ToolStripbtnNew.Visible = False
                ToolStripMenuItemNew.Visible = False
                DocFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\DeskTopHarmony2"
                HelpFile = "dth2_help.chm"
                ftpFol = ftpFol & "/dth2"
                htpFol = htpFol & "/dth2"
                AppTitle = "Desk Top Harmony 2"
                RestMenuItem.Visible = False
            ElseIf str = "Desk Top Harmony CE" Then
                Dim TitleStr As String = My.Application.Info.Title
                ' The ladder is checked from the highest entry down, and the first valid pair
                ' wins. For example, with both CE01 and CEL1 valid, EntryValue is 3 and the title
                ' ends in " Modulate". And, unlike AndAlso, evaluates IsLicensekey even when
                ' IsEntry is False.
                If IsEntry("CE03") And IsLicensekey(My.Settings.CE03License) Then
                    EntryValue = 5
                    TitleStr = TitleStr & " "
                ElseIf IsEntry("CE02") And IsLicensekey(My.Settings.CE02License) Then
                    EntryValue = 4
                    TitleStr = TitleStr & " 2016"
                ElseIf IsEntry("CE01") And IsLicensekey(My.Settings.CE01License) Then
                    EntryValue = 3
                    TitleStr = TitleStr & " Modulate"
                ElseIf IsEntry("CEL2") And IsLicensekey(My.Settings.CEL02License) Then
                    EntryValue = 2
                    TitleStr = TitleStr & " Light+(Plus)"
                ElseIf IsEntry("CEL1") And IsLicensekey(My.Settings.CEL01License) Then
                    EntryValue = 1
                    TitleStr = TitleStr & " Light"
                Else
                    ' With no valid licence pair, EntryValue is 0 and the title gets the " Trial"
                    ' suffix.
                    EntryValue = 0
                    If False Then
                        TitleStr = TitleStr & " Free"
                    Else
                        TitleStr = TitleStr & " Trial"
                    End If
                End If
                AppTitle = TitleStr
                ToolStripbtnNew.Visible = True
                ToolStripMenuItemNew.Visible = True
                DocFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\DeskTopHarmonyCE"
                HelpFile = "dthce_help.chm"
                ftpFol = ftpFol & "/ce"
                htpFol = htpFol & "/ce"
            ElseIf str = "Desk Top Harmony LE" Then
                ' The LE branch keeps the plain assembly title and only records LightEntryValue
                ' from 3 down to 0.
                Dim TitleStr As String = My.Application.Info.Title
                If IsEntry("LE03") And IsLicensekey(My.Settings.LE03License) Then
                    LightEntryValue = 3
                ElseIf IsEntry("LE02") And IsLicensekey(My.Settings.LE02License) Then
                    LightEntryValue = 2
                ElseIf IsEntry("LE01") And IsLicensekey(My.Settings.LE01License) Then
                    LightEntryValue = 1
                Else
                    LightEntryValue = 0
                End If
                AppTitle = TitleStr
                ToolStripbtnNew.Visible = True
                ToolStripMenuItemNew.Visible = True
                DocFolderPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\DeskTopHarmonyLE"
                HelpFile = "dthle_help.chm"
                ftpFol = ftpFol & "/le"
                htpFol = htpFol & "/le"
            Else
            End If
            Me.Text = AppTitle

            ' EntryCollection runs after EntryValue or LightEntryValue has been chosen above.
            EntryCollection()

            Dim localFc As String
            ' The product folder is created on first run so the local licence file path below can
            ' be checked inside it.
            If Not My.Computer.FileSystem.DirectoryExists(DocFolderPath) Then
                My.Computer.FileSystem.CreateDirectory(DocFolderPath)
            End If
            localFc = DocFolderPath & "\LocalLi.txt"
            If My.Computer.FileSystem.FileExists(localFc) Then
                Dim sr As System.IO.StreamReader

                Dim line As String

                ' Encoding.Default reads the file with the system's ANSI code page, so the file is
                ' expected in that encoding.
                sr = New System.IO.StreamReader(localFc, System.Text.Encoding.Default)
                ' テキストを1行ずつ読み込む 
                While sr.EndOfStream <> True
                    line = sr.ReadLine()
                    ' Every line, blank or repeated, is added to colLocalEntry in file order.
                    colLocalEntry.Add(line)
                End While
                ' 閉じる 
                sr.Close()
            End If
        Catch ex As Exception
            ' This reports anything thrown above, including the rethrow from the settings block,
            ' with an error icon. Load then continues with the steps below.
            MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The selector is the constant 1, so Lang is set to "j" on every load.
        Select Case 1
            Case 0
                Lang = "e"
            Case 1
                Lang = "j"
            Case Else
                Lang = ""
        End Select


        If User.IntBoolean1 > 0 Then
            Dim str As String
            ' IntBoolean1 is turned into its decimal text, and digit 8 from the left maps to the
            ' first flag. It needs at least nine digits, or Substring throws outside any Try.
            str = User.IntBoolean1
            ' A digit equal to 2 gives False and any other digit gives True, since CShort minus 2
            ' is nonzero. For example, "111111112" leaves UpDownKeyPitch False and sets the other
            ' eight flags True.
            UserPlus.UpDownKeyPitch = If(CShort(str.Substring(8, 1)) - 2, True, False)
            UserPlus.DisplayChord = If(CShort(str.Substring(7, 1)) - 2, True, False)
            UserPlus.KeyMoveV = If(CShort(str.Substring(6, 1)) - 2, True, False)
            UserPlus.KeyMoveVnew = If(CShort(str.Substring(5, 1)) - 2, True, False)
            UserPlus.KeyKeepVoice = If(CShort(str.Substring(4, 1)) - 2, True, False)
            UserPlus.Bola = If(CShort(str.Substring(3, 1)) - 2, True, False)
            UserPlus.Bolb = If(CShort(str.Substring(2, 1)) - 2, True, False)
            UserPlus.Bolc = If(CShort(str.Substring(1, 1)) - 2, True, False)
            UserPlus.Bold = If(CShort(str.Substring(0, 1)) - 2, True, False)
        Else
            ' When IntBoolean1 is zero or negative, only these two flags are reset; the other
            ' seven keep their current values.
            UserPlus.UpDownKeyPitch = False
            UserPlus.DisplayChord = False
        End If
        ' An empty StrBoolean1 leaves all seven print and chord flags at their current values.
        If User.StrBoolean1 = "" Then
        Else
            Dim str As String
            str = User.StrBoolean1
            ' Same digit rule as IntBoolean1, read from the left in DlgOption's order. A non-empty
            ' StrBoolean1 needs 7 characters, and each must be a digit, because CShort on anything else
            ' throws.
            UserPlus.HidePrintChordName = If(CShort(str.Substring(0, 1)) - 2, True, False)
            UserPlus.HidePrintChordSymbol = If(CShort(str.Substring(1, 1)) - 2, True, False)
            UserPlus.w35Note = If(CShort(str.Substring(2, 1)) - 2, True, False)
            UserPlus.OverInterval = If(CShort(str.Substring(3, 1)) - 2, True, False)
            UserPlus.Chord6to1 = If(CShort(str.Substring(4, 1)) - 2, True, False)
            UserPlus.Limit56Down = If(CShort(str.Substring(5, 1)) - 2, True, False)
            UserPlus.CrossNote = If(CShort(str.Substring(6, 1)) - 2, True, False)
        End If
        If User.StrBoolean2 = "" Then
        Else
            Dim str As String
            str = User.StrBoolean2
            ' Only the first character of StrBoolean2 is read, with the same rule that 2 means
            ' False.
            UserPlus.MonitorOn = If(CShort(str.Substring(0, 1)) - 2, True, False)
        End If
        ' Monitor_Click runs even when StrBoolean2 is empty, and then applies whatever MonitorOn
        ' already held.
        Monitor_Click(UserPlus.MonitorOn)


        If False Then
            CorrectPrintToolStripMenuItem.Visible = True
        End If
        ' TimerStart is started with a one-second interval only after all setup above has
        ' finished.
        TimerStart.Interval = 1000
        TimerStart.Enabled = True
        ' AppStarted becomes True only if every step above, including the unguarded option
        ' decoding, ran without an unhandled exception.
        AppStarted = True
    End Sub
End Class
