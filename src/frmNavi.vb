' Builds a navigation window that lets the user drill down through the exercise folders under
' DocFolderPath\Exercises and pick a work folder. Load makes one tab for each existing Vol1 to
' Vol9 directory, each with a first row of up to two top-level folder panels. Every click on a
' panel or one of its labels goes through Select_Item. Select_Item removes the rows below the
' clicked row, then either adds a new row of subfolder panels or, when the folder is a leaf, hands
' it to fIO.SetWorkFolder and closes. Panel tags carry page, level, position and path, arySelPanel
' records the folder chosen at each level, and User.GuidePath lets Load replay an earlier
' selection while bolOpen is still False.
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic

Public Class frmNavi

    ''' <summary>
    ''' Path and name pair stored in colSelPanel under the tag of each flow panel row.
    ''' </summary>
    Private Structure FlwPanelPath
        Dim Path As String
        Dim Name As String
    End Structure
    Private DefColor As Color = Color.Beige     'パネル色（標準）
    Private EnterColor As Color = Color.Aqua    'パネル色（MouseEnter）
    Private CurColor As Color = Color.GreenYellow    'パネル色（select）
    ''' <summary>
    ''' colTopPanel gathers every selectable Panel from all rows and is never pruned, so later loops
    ''' must skip panels whose row was disposed. colflwPanel holds only the rows added by
    ''' Select_Item, keyed by folder path. colSelPanel holds one FlwPanelPath per row, including the
    ''' first row of each tab.
    ''' </summary>
    Private colTopPanel As New Collection       'トップPanel コレクション
    Private colflwPanel As New Collection       'FlowLayoutPanel コレクション
    Private colSelPanel As New Collection       'Select Panel コレクション

    ''' <summary>
    ''' Index 0 holds the current page number as text, and indexes 1 to 4 hold the folder name
    ''' chosen at each level; a selection at level n blanks all higher indexes.
    ''' </summary>
    Private arySelPanel(4) As String            '選択パネルのフォルダ名
    ''' <summary>
    ''' Indexed by volume number (1 to 9) and by the position of the top-level folder (1 or 2); row
    ''' 0 and column 0 are not used.
    ''' </summary>
    Private aryEntry(9, 2) As Boolean           'エントリー
    Private aryUrl(9, 2) As String              '購入URL
    Private Entry As Boolean                    'エントリー
    ''' <summary>
    ''' 1-based tab index, kept current by Set_Pages and used as the first character of every panel
    ''' tag built in Select_Item.
    ''' </summary>
    Private CurPages As Short                   '参照タブページ番号
    ''' <summary>
    ''' While False, Select_Item only rebuilds rows and never opens a folder or closes the form,
    ''' which lets Load replay a saved path without leaving the window.
    ''' </summary>
    Private bolOpen As Boolean                  'フォルダーオープン（False:パネル作成中 True:作成完了後）

    ''' <summary>
    ''' Turns a folder name, stripped of its number prefix, into display text. Names longer than
    ''' three characters map "Stage" plus a suffix, or one of a fixed set of names, to message
    ''' words; shorter names use their first letter as a prefix code. For example, "Stage4" gives
    ''' word 33 followed by "4", and "b12" with IsCrLf True gives word 34, a line break, then "12".
    ''' Unmatched names pass through unchanged. Item must not be empty, since Substring(0, 1) needs
    ''' one character.
    ''' </summary>
    Private Function ItemWord(ByVal Item As String, ByVal IsCrLf As Boolean) As String
        '項目名称
        'Param  Item - 項目
        '       IsCrLf - 改行指定
        '戻り値 変換された項目
        Dim strWord As String = ""

        If Item.Length > 3 Then
            If Item.StartsWith("Stage") Then
                strWord = fMessage.StringWord(33) & Item.Substring(5)
            Else
                Select Case Item
                    Case "Bass1" : strWord = fMessage.StringWord(115)
                    Case "Bass3" : strWord = fMessage.StringWord(116)
                    Case "Bass5" : strWord = fMessage.StringWord(117)
                    Case "Sample" : strWord = fMessage.StringWord(36)
                    Case "Standard" : strWord = fMessage.StringWord(37)
                    Case "Professional" : strWord = fMessage.StringWord(38)
                    Case Else : strWord = Item
                End Select
            End If
        Else
            Select Case Item.Substring(0, 1)
                Case "b"
                    If IsCrLf = True Then
                        strWord = fMessage.StringWord(34) & vbCrLf & Item.Substring(1)
                    Else
                        strWord = fMessage.StringWord(34) & Item.Substring(1)
                    End If
                Case "s"
                    If IsCrLf = True Then
                        strWord = fMessage.StringWord(35) & vbCrLf & Item.Substring(1)
                    Else
                        strWord = fMessage.StringWord(35) & Item.Substring(1)
                    End If
                Case "E"
                    strWord = fMessage.StringWord(39)
                Case Else
                    strWord = Item
            End Select
        End If

        Return strWord
    End Function

    ''' <summary>
    ''' When the form closes before any file has been opened, a notice is shown and fIO's timer is
    ''' enabled; ExeName, which level-2 selections set, is cleared in both cases.
    ''' </summary>
    Private Sub frmNavi_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If User.FileOpened = False Then
            lblMessage.ForeColor = Color.Blue
            lblMessage.Text = fMessage.StringWord(449)
            fIO.Timer1.Enabled = True
        End If
        ExeName = ""
    End Sub

    ''' <summary>
    ''' Reads purchase URLs, builds the tabs and first rows, sets localised captions and then
    ''' restores User.GuidePath. Any exception is shown in a message box and still marks creation as
    ''' complete.
    ''' </summary>
    Private Sub frmNavi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim i As Integer
            Dim j As Integer
            Dim jj As Short
            Dim intPage As Short                    'ページ数
            Dim strVolPath As String = DocFolderPath & "\Exercises\Vol"    'Vol.の(フル)パス
            Dim strFolder As String
            Dim strWord As String = ""
            Dim strPath As String

            ' Lines are read in order into aryUrl(1,1), (1,2), (2,1), (2,2) and (9,1), so the
            ' file's first five lines map to those slots; the Exit For checks skip volumes 3 to 8
            ' and slot (9,2). A shorter file leaves the remaining slots Nothing.
            Dim strBuyUrl As String = Application.StartupPath & "\buyurl.txt"
            If My.Computer.FileSystem.FileExists(strBuyUrl) = True Then
                Dim sr As New StreamReader(strBuyUrl, System.Text.Encoding.Default)
                With sr
                    For i = 1 To 9
                        For j = 1 To 2
                            If i > 2 And i < 9 Then Exit For
                            If i = 9 And j = 2 Then Exit For
                            aryUrl(i, j) = .ReadLine()
                        Next
                    Next
                    .Close()
                End With
            End If

            'VolNのディレクトリーが有れば、タブページ作成
            For i = 1 To 9
                ' Tab captions are chosen only for volumes 1, 2 and 9, the last one labelled EX.
                Select Case i
                    Case 1 : strWord = "Vol." & i & fMessage.StringDisplay(54)
                    Case 2 : strWord = "Vol." & i & fMessage.StringDisplay(55)
                    Case 9 : strWord = "EX" & fMessage.StringDisplay(62)
                End Select
                ' intPage counts only existing volumes, so tab index and the page digit in tags
                ' are ordinal. With Vol1, Vol2 and Vol9 present, Vol9 becomes page 3, which
                ' Select_Item maps back to 9.
                If My.Computer.FileSystem.DirectoryExists(strVolPath & i) Then
                    intPage += 1
                    strPath = strVolPath & i
                    With TabControl1
                        .TabPages.Add("vol" & i)
                        With .TabPages(intPage - 1)
                            .Parent = TabControl1
                            .BackColor = Color.Cornsilk
                            .Size = TabControl1.ClientRectangle.Size
                            .Text = strWord
                            .Show()
                        End With
                        AddHandler TabControl1.Click, AddressOf Set_Pages
                    End With
                    ' First row of each tab. Its tag, the volume path, is also the key of its
                    ' FlwPanelPath in colSelPanel. It is not added to colflwPanel, so Select_Item
                    ' never removes it.
                    Dim flwPanel As New FlowLayoutPanel
                    With flwPanel
                        .Tag = DocFolderPath & "\Exercises\Vol" & i
                        .Width = TabControl1.Width - 30
                        .Height = 120
                        .Location = New Point(10, 10)
                        .Parent = TabControl1.TabPages(intPage - 1)
                        .BorderStyle = BorderStyle.FixedSingle
                        .FlowDirection = FlowDirection.LeftToRight
                        .BackColor = Color.BurlyWood
                        colSelPanel.Add(New FlwPanelPath, .Tag)
                        .Show()
                    End With
                    'フォルダー作成
                    j = 0
                    ' Only the first two subdirectories returned are looked at. Of those, only
                    ' names with two digits, an underscore and at least two more characters become
                    ' panels. j still counts skipped folders, so positions 1 and 2 follow
                    ' directory order.
                    For Each areas As String In My.Computer.FileSystem.GetDirectories(strPath)
                        j += 1
                        If j > 2 Then Exit For
                        strFolder = My.Computer.FileSystem.GetName(areas)
                        If strFolder.Length > 4 Then
                            If IsNumeric(strFolder.Substring(0, 2)) And strFolder.Substring(2, 1) = "_" Then
                                strFolder = My.Computer.FileSystem.GetName(areas).Substring(3)

                                Dim pnlAll As New Panel
                                With pnlAll
                                    .Size = New Size(330, 110)
                                    .BorderStyle = BorderStyle.FixedSingle
                                    .Parent = flwPanel
                                    .Cursor = Cursors.Hand
                                    ' Tag layout is page digit, level digit, position digit, then
                                    ' full path; on page 2, the second folder gives "212" followed
                                    ' by its path.
                                    .Tag = intPage & "1" & j & areas
                                    .BackColor = DefColor
                                    AddHandler .Click, AddressOf Panel_Click
                                    colTopPanel.Add(pnlAll)
                                    .Show()
                                End With
                                Dim lblName As New Label
                                With lblName
                                    .Size = New Size(300, 30)
                                    .Parent = pnlAll
                                    .Location = New Point(10, 10)
                                    .Font = New Font("", 18)
                                    .Image = My.Resources.DTH2_icon2016
                                    .ImageAlign = ContentAlignment.MiddleLeft
                                    .TextAlign = ContentAlignment.MiddleCenter
                                    .Tag = areas
                                    .Cursor = Cursors.Hand
                                    .Text = strFolder
                                    AddHandler .Click, AddressOf Label_Click
                                    .Show()
                                End With
                                ' The link area has no tag, so Panel_Click passes its parent
                                ' pnlAll to Select_Item.
                                Dim pnlLink As New Panel
                                With pnlLink
                                    .Size = New Size(300, 60)
                                    .Parent = pnlAll
                                    .Location = New Point(10, 45)
                                    .Cursor = Cursors.Hand
                                    AddHandler .Click, AddressOf Panel_Click
                                    .Show()
                                End With
                                Dim lblEntry As String = ""
                                ' Registration is checked per folder name with the volume number
                                ' in the key, except EX, which always uses EX1. Only a positive
                                ' result is recorded in aryEntry(i, j), which Select_Item reads at
                                ' level 1.
                                Select Case strFolder
                                    Case "Standard"
                                        If IsEntry("STD" & i) Then
                                            lblEntry = fMessage.StringWord(340)
                                            aryEntry(i, j) = True
                                        Else
                                            lblEntry = fMessage.StringWord(339)
                                        End If
                                    Case "Professional"
                                        If IsEntry("PRO" & i) Then
                                            lblEntry = fMessage.StringWord(340)
                                            aryEntry(i, j) = True
                                        Else
                                            lblEntry = fMessage.StringWord(339)
                                        End If
                                    Case "EX"
                                        If IsEntry("EX1") Then
                                            lblEntry = fMessage.StringWord(340)
                                            aryEntry(i, j) = True
                                        Else
                                            lblEntry = fMessage.StringWord(339)
                                        End If
                                End Select
                                ' This label and the sample label have no tag, so Label_Click
                                ' walks up two parents to reach pnlAll.
                                Dim lblEntryDate As New Label
                                With lblEntryDate
                                    .Size = New Size(190, 25)
                                    .Parent = pnlLink
                                    .Location = New Point(5, 15)
                                    .Cursor = Cursors.Hand
                                    .Font = New Font("", 8)
                                    .Text = fMessage.StringWord(342) & ":" & lblEntry
                                    AddHandler .Click, AddressOf Label_Click
                                    .Show()
                                End With
                                'サンプルラベル
                                If My.Computer.FileSystem.DirectoryExists(areas & "\01_Sample") = True Then
                                    Dim lblSample As New Label
                                    With lblSample
                                        .Size = New Size(80, 20)
                                        .Parent = pnlLink
                                        .Location = New Point(5, 40)
                                        .Cursor = Cursors.Hand
                                        .Font = New Font("", 10)
                                        .ForeColor = Color.Blue
                                        .Text = fMessage.StringWord(36)
                                        AddHandler .Click, AddressOf Label_Click
                                        .Show()
                                    End With
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' Tab changes go through Set_Pages, so CurPages and arySelPanel(0) follow the selected
            ' tab.
            AddHandler TabControl1.SelectedIndexChanged, AddressOf Set_Pages
            With fMessage
                BtnClose.Text = .StringDisplay(21)          '閉じる
                lblLink.Text = .StringWord(415)         'ライセンスキーを取得
                lblCurrent.Text = .StringDisplay(22)    'カレントフォルダー
                Me.Text = .StringDisplay(23)            'ナビゲート
            End With
            ' GuidePath is a page digit followed by a backslash and a folder name for each level,
            ' the form Select_Item builds. The part after the page digit is shown as the current
            ' path.
            If User.GuidePath <> "" Then
                CurPages = CShort(User.GuidePath.Substring(0, 1))
                TabControl1.SelectedIndex = CurPages - 1
                '表示
                lblFolderPath.Text = TabControl1.SelectedTab.Text & User.GuidePath.Substring(1)
                Dim strPaths As String = User.GuidePath.Substring(1)
                Dim intIdx As Integer = strPaths.IndexOf("\")
                Dim aryNo(3) As Short

                ' Each backslash starts a level. The two digits after it are matched against the
                ' number prefix of panels at level jj+1 on the current page, and Select_Item on
                ' the match builds the next row, so the following pass can find its panel. For
                ' "2\01_Standard\03_Stage3", strPaths is "\01_Standard\03_Stage3"; index 0 yields
                ' 1 and index 12 yields 3.
                Do Until intIdx = -1
                    aryNo(jj) = CShort(strPaths.Substring(intIdx + 1, 2))

                    For Each objObject In colTopPanel
                        Dim pnl As Panel = objObject
                        Dim strName As String = pnl.Tag.ToString.Substring(3)
                        Dim strNo As String = pnl.Tag.ToString.Substring(0, 1)
                        Dim strFName As String = My.Computer.FileSystem.GetName(strName)
                        Dim sngNo As Short = CShort(pnl.Tag.ToString.Substring(1, 1))

                        ' The page digit is compared as text, while level and prefix are compared
                        ' as numbers, so only the leading two digits of a folder name decide the
                        ' match.
                        If strNo = CStr(CurPages) And sngNo = jj + 1 And CShort(strFName.Substring(0, 2)) = aryNo(jj) Then
                            pnl.BackColor = CurColor
                            Select_Item(pnl)
                            Exit For
                        End If
                    Next
                    intIdx = strPaths.IndexOf("\", intIdx + 1)
                    jj += 1
                Loop
            Else
                CurPages = 1
            End If
            bolOpen = True      '作成完了

        Catch ex As Exception
            ' Set here too, so a failed restore still lets later clicks open folders.
            bolOpen = True      '作成完了
            MessageBox.Show(ex.Message,
                            fMessage.StringWord(301),
                            MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Decodes the sender's tag, updates entry and message state, recolours its row, records the
    ''' choice, and then either opens the folder or adds the next row of subfolders.
    ''' </summary>
    Private Sub Select_Item(ByVal sender As Panel)
        Dim strVolPath As String = sender.Tag.ToString.Substring(3)
        Dim sngOrder As Short = CShort(sender.Tag.ToString.Substring(1, 1))
        Dim sngPage As Short = CShort(sender.Tag.ToString.Substring(0, 1))
        Dim sngNo As Short = CShort(sender.Tag.ToString.Substring(2, 1))
        Dim intPage As Integer
        Dim o As Integer

        Dim strLangName As String
        Dim strItemName As String

        'コレクションのアイテム削除
        For Each objObject In colflwPanel
            Dim flwPanel As FlowLayoutPanel = objObject
            If flwPanel.Top > sender.Parent.Top Then
                colflwPanel.Remove(flwPanel.Tag)
                colSelPanel.Remove(flwPanel.Tag)
                flwPanel.Dispose()
            End If
        Next
        ' Level 1 fixes the registration state and purchase URL that deeper levels reuse through
        ' the Entry field; tab 3 is mapped to array row 9.
        If sngOrder = 1 Then
            If sngPage = 3 Then sngPage = 9
            Entry = aryEntry(sngPage, sngNo)
            If Entry = True Then
                BuyUrl = ""
            Else
                BuyUrl = aryUrl(sngPage, sngNo)
            End If

            ' The notice that enables the purchase link appears only when the folder has no Sample
            ' subfolder and is not registered.
            If My.Computer.FileSystem.DirectoryExists(strVolPath & "\01_Sample") = True Then
                lblMessage.Text = ""
            Else
                If Entry = True Then
                    lblMessage.Text = ""
                Else
                    lblMessage.Text = fMessage.StringWord(451)
                End If
            End If
        ElseIf sngOrder = 2 Then
            ' At level 2 the item name, minus its three-character prefix, becomes ExeName in
            ' display form; a Sample folder never shows the notice.
            strLangName = sender.Tag.ToString.Substring(3)
            strItemName = My.Computer.FileSystem.GetName(strLangName).Substring(3)
            ExeName = ItemWord(strItemName, True)
            If My.Computer.FileSystem.GetName(strVolPath).Substring(3) = "Sample" Then
                lblMessage.Text = ""
            Else
                If Entry = True Then
                    lblMessage.Text = ""
                Else
                    lblMessage.Text = fMessage.StringWord(451)
                End If
            End If
        End If

        ' lblLink is visible only while the notice string is displayed.
        If lblMessage.Text = fMessage.StringWord(451) Then
            lblLink.Visible = True
        Else
            lblLink.Visible = False
        End If

        '選択Panelの背景色設定
        For Each objObject In colTopPanel
            Dim pn As Panel = objObject
            If Not IsNothing(pn.Parent) Then
                If pn.Tag = sender.Tag Then
                    If lblMessage.Text = fMessage.StringWord(451) Then
                        pn.BackColor = Color.LightGray
                    Else
                        pn.BackColor = CurColor
                    End If
                ElseIf pn.Parent.Top = sender.Parent.Top Then
                    pn.BackColor = DefColor
                End If
            End If
        Next

        Dim flwPath As FlwPanelPath = colSelPanel.Item(sender.Parent.Tag)
        With flwPath
            .Path = strVolPath
            .Name = My.Computer.FileSystem.GetName(strVolPath)
            arySelPanel(sngOrder) = .Name
        End With
        '現在の表示を設定
        For q As Integer = sngOrder + 1 To 4
            arySelPanel(q) = ""
        Next

        'フォルダーの数
        For Each areas As String In My.Computer.FileSystem.GetDirectories(strVolPath)
            If My.Computer.FileSystem.GetName(areas) = "Answer" Then
                intPage = 0
                Exit For
            End If
            intPage += 1
        Next
        If intPage = 0 Then
            '表示
            lblFolderPath.Text = TabControl1.TabPages(CurPages - 1).Text
            User.GuidePath = CurPages
            '表示
            For i As Integer = 1 To 4
                If Not arySelPanel(i) = "" Then
                    lblFolderPath.Text &= "\" & ItemWord(arySelPanel(i).Substring(3), False)
                    User.GuidePath &= "\" & arySelPanel(i)
                End If
            Next

            ' Skipped while Load replays GuidePath, so restoring a leaf path leaves the window
            ' open.
            If bolOpen = True Then
                Cursor = Cursors.WaitCursor
                fIO.SetWorkFolder(strVolPath)
                Cursor = Cursors.Default

                Me.Close()
            End If
        Else
            ' The new row is placed 30 pixels under the sender's row on the same tab page and
            ' keyed by the folder path in colflwPanel and colSelPanel.
            Dim flwPanel As New FlowLayoutPanel
            With flwPanel
                .Width = TabControl1.Width - 30
                .Height = 60
                .Parent = sender.Parent.Parent
                .Location = New Point(10, sender.Parent.Top + sender.Parent.Height + 30)
                .BorderStyle = BorderStyle.FixedSingle
                .FlowDirection = FlowDirection.LeftToRight
                .BackColor = Color.BurlyWood
                .Tag = strVolPath
                colflwPanel.Add(flwPanel, .Tag)
                colSelPanel.Add(New FlwPanelPath, .Tag)
                .Show()
            End With
            'フォルダー作成
            For Each areas As String In My.Computer.FileSystem.GetDirectories(strVolPath)
                o += 1
                Dim pnlAll As New Panel
                With pnlAll
                    .Size = New Size(100, 50)
                    .BorderStyle = BorderStyle.FixedSingle
                    .Parent = flwPanel
                    .Cursor = Cursors.Hand
                    .Tag = CurPages & sngOrder + 1 & o & areas
                    .BackColor = DefColor
                    AddHandler .MouseEnter, AddressOf Panel_MouseEnter
                    AddHandler .MouseLeave, AddressOf Panel_MouseLeave
                    AddHandler .Click, AddressOf Panel_Click
                    colTopPanel.Add(pnlAll)
                    .Show()
                End With
                Dim lblName As New Label
                With lblName
                    .Size = New Size(90, 40)
                    .Parent = pnlAll
                    .Location = New Point(4, 5)
                    .Font = New Font("", 10)
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Cursor = Cursors.Hand
                    .Tag = areas
                    strItemName = My.Computer.FileSystem.GetName(areas).Substring(3)
                    .Text = ItemWord(strItemName, True)
                    If strItemName = "Sample" Then
                        .ForeColor = Color.Blue
                    End If
                    AddHandler .MouseEnter, AddressOf Panel_MouseEnter
                    AddHandler .Click, AddressOf Label_Click
                    .Show()
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' Labels with a tag sit directly on pnlAll; untagged ones sit on pnlLink, so their grandparent
    ''' is selected instead.
    ''' </summary>
    Private Sub Label_Click(ByVal sender As Label, ByVal e As System.EventArgs)
        If sender.Tag = "" Then
            Select_Item(sender.Parent.Parent)
        Else
            Select_Item(sender.Parent)
        End If
    End Sub

    ''' <summary>
    ''' Untagged panels are link areas inside a top panel, so their parent is selected.
    ''' </summary>
    Private Sub Panel_Click(ByVal sender As Panel, ByVal e As System.EventArgs)
        If sender.Tag = "" Then
            Select_Item(sender.Parent)
        Else
            Select_Item(sender)
        End If
    End Sub

    Private Sub Panel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Panel_MouseLeave(ByVal sender As Panel, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Runs for both tab clicks and index changes. It stores the 1-based page in CurPages and, as
    ''' text, in arySelPanel(0).
    ''' </summary>
    Private Sub Set_Pages(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tc As TabControl = sender
        CurPages = tc.SelectedIndex + 1
        arySelPanel(0) = CurPages
    End Sub

    ''' <summary>
    ''' Focus goes back to the main form after this window closes.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Uses the purchase URL chosen at level 1, or, when that is empty, a language-specific page
    ''' built from LangFolder(1).
    ''' </summary>
    Private Sub lblLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        Dim strLink As String
        If BuyUrl <> "" Then
            strLink = BuyUrl
        Else
            strLink = "http://www.music-software.example" & LangFolder(1) & "/index.html"
        End If
        WebSiteOpen(strLink)
    End Sub

End Class
