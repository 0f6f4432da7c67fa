Imports System.IO

''' <summary>
''' Form that registers or removes a product license key, or records a local ID, and runs the online
''' steps through an embedded browser. Me.Tag, set before the form is shown, picks the mode:
''' "Delete", "User"/"Local", "Get", an empty string, or any other value, which switches to the
''' birth-date check panel. The entry buttons validate the key against the stored settings. For an
''' online entry, the browser page reports its outcome by changing its document title. The Finish
''' button then writes or removes the setting entry and saves.
''' </summary>
Public Class frmRegist
    ''' <summary>
    ''' URL built by btnEntry_Click for the online register or delete page: the chosen page name,
    ''' the language page suffix, then the key. It is only navigated when fIndicator.btnMore is
    ''' hidden.
    ''' </summary>
    Dim StartAddress As String
    ''' <summary>
    ''' Key accepted by btnEntry_Click, held until btnFinish_Click hands it to RegistSetting or
    ''' RemoveEntry and then clears it to an empty string.
    ''' </summary>
    Dim CurLicense As String
    ''' <summary>
    ''' Status written by AlreadyRegist for 16-character keys. Besides 0 to 4, AlreadyRegist also
    ''' sets 5 and 6 when the FA/FB/FC keys are out of order. Only 16-character keys reset it to 0,
    ''' so a 10, 11 or 12 character key leaves the value from the previous check in place.
    ''' </summary>
    Dim ProEntryCheck As Short '0=OK 1=All Entry 2=NextPro 3=Next Light 4=NextModulate


    ''' <summary>
    ''' Fills every caption from the fMessage tables, then configures the panels for the mode held
    ''' in Me.Tag. Any exception is shown in a message box rather than stopping the form from
    ''' opening.
    ''' </summary>
    Private Sub frmRegist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With fMessage
                btnConfirm.Text = .StringDisplay(16)
                btnEntry.Text = .StringDisplay(17)
                btnCancel.Text = .StringDisplay(15)
                grpGlobal1.Text = .StringDisplay(19)
                grpGlobal2.Text = .StringDisplay(19)
                grpLocal.Text = .StringDisplay(29)
                grpRadio.Text = .StringDisplay(38)
                rbt16.Text = .StringDisplay(39)
                rbt12.Text = .StringDisplay(40)
                rbt8.Text = .StringDisplay(41)
                btnFinish.Text = .StringDisplay(15)
                ' Until this Tag becomes "complete", a Finish click is handled as a cancel that
                ' asks for confirmation.
                btnFinish.Tag = "Cancel"
                grpBorn.Text = .StringDisplay(47)
                lblYear.Text = .StringDisplay(48)
                lblMonth.Text = .StringDisplay(49)
                lblDay.Text = .StringDisplay(50)
                btnNext.Text = .StringDisplay(25)
                btnRetry.Text = .StringDisplay(51)
                lblBornMessage.Text = .StringWord(441)
                chkNoNext.Text = .StringWord(414)
                lnkBuy.Text = .StringWord(415)
            End With
            pnlLicense.Location = New System.Drawing.Point(40, 150)
            ' Moves the browser into pnlEntry and fills that panel, so showing pnlEntry later
            ' shows the web page in place of the license controls.
            WebBrowser1.Parent = pnlEntry
            pnlEntry.Dock = DockStyle.Fill

            Select Case Me.Tag
                ' Delete mode blocks the local-ID radio button, so removal always works on a
                ' product key. It then falls through to the 16-digit selection after the Select.
                Case "Delete"
                    rbt8.Enabled = False
                    Me.Text = fMessage.StringDisplay(53)
                    btnEntry.Text = fMessage.StringDisplay(25)

                ' Local mode selects the local-ID group and returns early, so the 16-digit
                ' selection at the end of this method never runs and the radio group stays hidden.
                Case "User", "Local"
                    rbt8.Checked = True
                    txtLocalID.Select()
                    grpRadio.Visible = False
                    ' Tag 1 sends a click on the entry button down the confirm/local branch of
                    ' btnEntry_Click instead of the online branch.
                    btnEntry.Tag = 1
                    Exit Sub
                Case "Get"
                    rbt16.Checked = True
                    txtID1.Select()
                    lnkBuy.Visible = True

                Case ""
                    rbt16.Checked = True
                    txtID1.Select()

                ' Any other Tag value opens the birth-date check. The license panel is swapped for
                ' pnlEntryCheck, and the value of Me.Tag is later appended to the check request in
                ' btnNext_Click.
                Case Else
                    Me.Text = fMessage.StringDisplay(43)



                    nudYear.Maximum = Date.Today.Year
                    ' Starts the year picker twenty years before its maximum, the current year.
                    nudYear.Value = nudYear.Maximum - 20
                    pnlLicense.Visible = False
                    pnlEntryCheck.Visible = True
            End Select


            ' Runs for every mode except User/Local. Checking rbt16 raises rbt16_CheckedChanged,
            ' which shows the matching input group and clears its boxes.
            rbt16.Checked = True
            txtID1.Select()

            ' For these two product names the radio group is hidden, so only the entry group
            ' chosen just above can be used.
            If My.Application.Info.ProductName = "Desk Top Harmony CE" Or _
               My.Application.Info.ProductName = "Desk Top Harmony LE" Then
                grpRadio.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Shared click handler for the Cancel, Confirm and Entry buttons. Each button's Tag selects
    ''' the action: 0 closes, 1 confirms a key or stores a local ID, 2 starts the online register or
    ''' delete flow. Exceptions are shown and the form stays open.
    ''' </summary>
    Private Sub btnEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnConfirm.Click, btnEntry.Click

        Dim tbx As Button
        Dim LicenseStr As String
        Dim strpath As String

        Dim sw As StreamWriter

        tbx = CType(sender, Button)


        ' The key is read from whichever input group is visible, in this order: the four
        ' 4-character boxes joined together, then the single license box, then the local-ID box.
        If grpGlobal1.Visible = True Then
            LicenseStr = txtID1.Text & txtID2.Text & txtID3.Text & txtID4.Text
        ElseIf grpGlobal2.Visible = True Then
            LicenseStr = txtLicense.Text
        Else
            LicenseStr = txtLocalID.Text
        End If
        Try
            Select Case tbx.Tag

                ' Cancel closes the form and returns focus to the main form without touching any
                ' settings.
                Case 0
                    Me.Close()
                    fMain.Select()
                    Exit Sub
                Case 1
                    If grpLocal.Visible = True Then
                        ' If the local ID differs from Score.ID after its first five characters,
                        ' the user must confirm with Yes; the default button is No. An ID shorter
                        ' than five characters makes Substring throw, and the outer Catch shows
                        ' that error.
                        If Score.ID.Substring(5) <> LicenseStr Then

                            If MessageBox.Show("[" & LicenseStr & "]" & fMessage.StringWord(507), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                Exit Sub
                            End If
                        End If
                        ' The new ID is appended to colLocalEntry, and then the whole collection
                        ' is written out again, one entry per line.
                        colLocalEntry.Add(txtLocalID.Text)
                        strpath = DocFolderPath & "\LocalLi.txt"
                        ' False overwrites LocalLi.txt, so the file always matches the collection
                        ' contents instead of growing with repeated entries.
                        sw = New StreamWriter(strpath, False, System.Text.Encoding.Default)

                        For Each strWrite As String In colLocalEntry
                            sw.WriteLine(strWrite)
                        Next

                        sw.Close()
                        MessageBox.Show(fMessage.StringDisplay(29) & "[" & LicenseStr & "]" & fMessage.StringWord(422), fMessage.StringDisplay(29), MessageBoxButtons.OK)
                        Me.Close()
                    Else
                        ' With IsEntry False, Confirm only checks the key format and shows the
                        ' result. RegistSetting writes nothing in that case.
                        If Confirm(LicenseStr, False) = True Then
                            My.Settings.Save()
                            Me.Close()
                        End If
                    End If
                    Exit Sub
                Case 2
                    ' The window's close box is hidden for the online flow, so leaving goes
                    ' through btnFinish_Click.
                    Me.ControlBox = False
                    ' The language code forms the page suffix, for example "en.html?"; the key is
                    ' appended after the question mark.
                    Dim LangHtml As String = Lang & ".html?"
                    If IsLicensekey(LicenseStr) = True Then
                        CurLicense = LicenseStr
                        If Me.Tag = "Delete" Then
                            ' Removal needs the key to be registered on this machine already, with
                            ' a status of 0. Statuses 1, 5 and 6 mean a later key in the same
                            ' series is still registered and must be removed first.
                            If AlreadyRegist(LicenseStr) = True Then
                                Select Case ProEntryCheck
                                    Case 0
                                        StartAddress = "http://www.vendor-site.example/regist/delkey1" & LangHtml & CurLicense

                                    Case 1
                                        MessageBox.Show(fMessage.StringWord(479), fMessage.StringDisplay(53), MessageBoxButtons.OK)
                                        Exit Sub
                                    Case 5
                                        MessageBox.Show(fMessage.StringWord(523), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                        Exit Sub
                                    Case 6
                                        MessageBox.Show(fMessage.StringWord(526), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                        Exit Sub
                                End Select
                            Else
                                MessageBox.Show(fMessage.StringWord(445), fMessage.StringDisplay(53), MessageBoxButtons.OK)
                                Exit Sub
                            End If
                        Else

                            ' Registration refuses a key that is already registered. Otherwise the
                            ' status from AlreadyRegist decides: 2 to 4 mean the key does not
                            ' belong to this product; 1, 5 and 6 mean the key that comes before it
                            ' in its series is missing.
                            If AlreadyRegist(LicenseStr) = True Then
                                MessageBox.Show(fMessage.StringWord(337), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                Exit Sub
                            End If
                            Select Case ProEntryCheck
                                Case 0
                                    StartAddress = "http://www.vendor-site.example/regist/regist1" & LangHtml & CurLicense

                                Case 1
                                    MessageBox.Show(fMessage.StringWord(478), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                    Exit Sub
                                Case 2
                                    MessageBox.Show(fMessage.StringWord(480), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                    Exit Sub
                                Case 3
                                    MessageBox.Show(fMessage.StringWord(481), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                    Exit Sub
                                Case 4
                                    MessageBox.Show(fMessage.StringWord(521), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                    Exit Sub
                                Case 5
                                    MessageBox.Show(fMessage.StringWord(522), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                    Exit Sub
                                Case 6
                                    MessageBox.Show(fMessage.StringWord(525), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                                    Exit Sub
                            End Select
                        End If
                    Else
                        MessageBox.Show(fMessage.StringWord(324), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    ' With btnMore visible, the web page is skipped. Finish is armed as "complete"
                    ' right away, so btnFinish_Click writes or removes the entry directly.
                    If fIndicator.btnMore.Visible = True Then
                        pnlLicense.Visible = False
                        pnlEntry.Visible = True
                        btnFinish.Text = fMessage.StringDisplay(24)
                        btnFinish.Tag = "complete"
                        btnFinish.Visible = True
                    Else
                        pnlLicense.Visible = False
                        WebBrowser1.Refresh()
                        ' After navigation, the page reports back by changing its title, which
                        ' WebBrowser1_DocumentTitleChanged turns into the Finish state.
                        WebBrowser1.Navigate(StartAddress)
                        WebBrowser1.Refresh()
                        pnlEntry.Visible = True

                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True when the key is recorded as registered: IsEntry is true for its product slot
    ''' and the stored license string equals the key. For 16-character keys it also sets
    ''' ProEntryCheck, reporting a wrong product or a broken order within a series.
    ''' </summary>
    Private Function AlreadyRegist(ByVal Licensekey As String) As Boolean
        Dim idStr As String
        Dim Set1 As My.MySettings = My.Settings
        ' Keys of 10, 11 or 12 characters map to fixed slots by length alone. Any other length,
        ' apart from 16, returns False.
        Select Case Licensekey.Length
            Case 10
                If IsEntry("PRO1") = True And Set1.Vol1PROLicense = Licensekey Then
                    Return (True)
                End If
            Case 11
                If IsEntry("STD1") = True And Set1.Vol1STDLicense = Licensekey Then
                    Return (True)
                End If
            Case 12
                If IsEntry("EX1") = True And Set1.Vol1EXLicense = Licensekey Then
                    Return (True)
                End If
            Case 16
                idStr = ""
                ProEntryCheck = 0
                ' The two-letter code is the character at index 2 followed by the one at index 5.
                ' For example, "00D00C0000000000" gives "DC".
                idStr = Licensekey.Substring(2, 1) & Licensekey.Substring(5, 1)

                ' Three product names each allow only their own codes. A foreign code sets the
                ' status (3, 2 or 4) and returns False. Any other product name accepts every code
                ' below.
                Select Case My.Application.Info.ProductName
                    Case "Desk Top Harmony 2"
                        Select Case idStr
                            Case "DC", "DD", "DE", "DF", "DG"
                            Case Else
                                ProEntryCheck = 3
                                Return (False)
                        End Select

                    Case "Desk Top Harmony CE"
                        Select Case idStr
                            Case "EA", "EB", "EC"
                            Case Else
                                ProEntryCheck = 2
                                Return (False)
                        End Select

                    Case "Desk Top Harmony LE"
                        Select Case idStr
                            Case "FA", "FB", "FC", "GA"
                            Case Else
                                ProEntryCheck = 4
                                Return (False)
                        End Select
                End Select


                ' Each code is checked against its own settings slot. A code not listed here, DH
                ' for example, falls through to False.
                Select Case idStr
                    Case "DC"
                        If IsEntry("PRO1") = True And Set1.Vol1PROLicense = Licensekey Then
                            Return (True)
                        End If
                    Case "DD"
                        If IsEntry("STD1") = True And Set1.Vol1STDLicense = Licensekey Then
                            Return (True)
                        End If
                    Case "DE"
                        If IsEntry("EX1") = True And Set1.Vol1EXLicense = Licensekey Then
                            Return (True)
                        End If
                    Case "DF"
                        If IsEntry("PRO2") = True And Set1.Vol2PROLicense = Licensekey Then
                            Return (True)
                        End If
                    Case "DG"
                        If IsEntry("STD2") = True And Set1.Vol2STDLicense = Licensekey Then
                            Return (True)
                        End If

                    ' EA counts as registered. If CEL2 is also registered, status 1 marks it as
                    ' not removable while that later key is present.
                    Case "EA"
                        If IsEntry("CEL1") = True And Set1.CEL01License = Licensekey Then
                            If IsEntry("CEL2") = True Then
                                ProEntryCheck = 1
                            End If
                            Return (True)
                        End If
                    ' When EB is not registered and CEL1 is missing as well, status 1 blocks
                    ' registering EB before EA.
                    Case "EB"
                        If IsEntry("CEL2") = True And Set1.CEL02License = Licensekey Then
                            Return (True)
                        End If
                        If IsEntry("CEL1") = False Then
                            ProEntryCheck = 1
                        End If
                    Case "EC"
                        If IsEntry("CE01") = True And Set1.CE01License = Licensekey Then
                            Return (True)
                        End If

                    Case "ED"
                        If IsEntry("CE02") = True And Set1.CE02License = Licensekey Then
                            Return (True)
                        End If
                    Case "EE"
                        If IsEntry("CE03") = True And Set1.CE03License = Licensekey Then
                            Return (True)
                        End If

                    ' FA is registered. If LE02 is present too, status 5 blocks removing FA first.
                    Case "FA"
                        If IsEntry("LE01") = True And Set1.LE01License = Licensekey Then
                            If IsEntry("LE02") = True Then
                                ProEntryCheck = 5
                            End If
                            Return (True)
                        End If
                    ' A registered FB with LE03 present gives status 6. An unregistered FB with
                    ' LE01 missing gives status 5, which blocks registering it out of order.
                    Case "FB"
                        If IsEntry("LE02") = True And Set1.LE02License = Licensekey Then
                            If IsEntry("LE03") = True Then
                                ProEntryCheck = 6
                            End If
                            Return (True)
                        End If
                        If IsEntry("LE01") = False Then
                            ProEntryCheck = 5
                        End If
                    ' FC can only be registered once LE02 is; otherwise status 6 is set and False
                    ' is returned.
                    Case "FC"
                        If IsEntry("LE03") = True And Set1.LE03License = Licensekey Then
                            Return (True)
                        End If
                        If IsEntry("LE02") = False Then
                            ProEntryCheck = 6
                        End If
                    Case "GA"
                        If IsEntry("PL01") = True And Set1.PL01License = Licensekey Then
                            Return (True)
                        End If

                End Select
        End Select
        Return (False)
    End Function

    ''' <summary>
    ''' Validates the key format and then hands it to RegistSetting. It returns True and shows
    ''' message 323 when RegistSetting returns 0. On a non-zero return, it shows the message with
    ''' that number and returns False.
    ''' </summary>
    Private Function Confirm(ByVal Licensekey As String, ByVal IsEntry As Boolean) As Boolean
        Dim ReturnValue As Integer
        If IsLicensekey(Licensekey) = False Then
            MessageBox.Show(fMessage.StringWord(324), fMessage.StringDisplay(20), MessageBoxButtons.OK)
            Return (False)
        End If
        ' This Boolean parameter hides the IsEntry function inside Confirm. With True, the method
        ' returns at once after the format check.
        If IsEntry = False Then
            ReturnValue = RegistSetting(Licensekey, IsEntry)
            If ReturnValue = 0 Then
                MessageBox.Show(fMessage.StringWord(323), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                Return (True)
            Else
                MessageBox.Show(fMessage.StringWord(ReturnValue), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                Return (False)
            End If
        Else
            Return (True)
        End If
    End Function

    ''' <summary>
    ''' Writes the license slot for a key when IsEntry is True and returns 0, or 329 for an unknown
    ''' length or code. It does not save; btnFinish_Click calls My.Settings.Save afterwards.
    ''' </summary>
    Private Function RegistSetting(ByVal Licensekey As String, ByVal IsEntry As Boolean) As Integer
        Dim idFolder As String = ""
        Dim returnerr As Integer = 0
        If Licensekey.Length = 16 Then
            ' Same two-letter code as AlreadyRegist: characters at index 2 and 5. Shorter keys
            ' leave it empty and are routed by length.
            idFolder = Licensekey.Substring(2, 1) & Licensekey.Substring(5, 1)
        End If
        ' Each stored Entry value joins a product code string with this cleaned volume serial
        ' before Encryption. The stored value is therefore tied to this disk.
        Dim HD As String = CleanUpText(VolumeSerialNumber(), True)
        Dim Set1 As My.MySettings = My.Settings
        ' When IsEntry is False nothing is written, and 0 is returned, which Confirm reports as
        ' success.
        If IsEntry = True Then

            Select Case Licensekey.Length
                Case 11
                    Set1.Vol1STDEntry = Encryption("OKEDAWAY" & HD, False)
                    Set1.Vol1STDLicense = Licensekey
                Case 10
                    Set1.Vol1PROEntry = Encryption("NGROWING" & HD, False)
                    Set1.Vol1PROLicense = Licensekey
                Case 12
                    Set1.Vol1EXEntry = Encryption("WNANDOUT" & HD, False)
                    Set1.Vol1EXLicense = Licensekey
                Case 16
                    Select Case idFolder
                        Case "DD"
                            Set1.Vol1STDEntry = Encryption("OKEDAWAY" & HD, False)
                            Set1.Vol1STDLicense = Licensekey
                        Case "DC"
                            Set1.Vol1PROEntry = Encryption("NGROWING" & HD, False)
                            Set1.Vol1PROLicense = Licensekey
                        Case "DE"
                            Set1.Vol1EXEntry = Encryption("WNANDOUT" & HD, False)
                            Set1.Vol1EXLicense = Licensekey
                        Case "DF"
                            Set1.Vol2PROEntry = Encryption("THETRUTH" & HD, False)
                            Set1.Vol2PROLicense = Licensekey
                        Case "DG"
                            Set1.Vol2STDEntry = Encryption("EHIGHWAY" & HD, False)
                            Set1.Vol2STDLicense = Licensekey
                        Case "DH"
                            Set1.Vol2EXEntry = Encryption("OBESOSAD" & HD, False)
                            Set1.Vol2EXLicense = Licensekey

                        Case "EA"
                            Set1.CEL01Entry = Encryption("TOMBLUES" & HD, False)
                            Set1.CEL01License = Licensekey
                            ' EntryValue only ever rises here. Registering EA while it is already
                            ' 3 leaves it at 3, so it always holds the highest E-series level
                            ' registered.
                            If EntryValue < 1 Then
                                EntryValue = 1
                            End If
                        Case "EB"
                            Set1.CEL02Entry = Encryption("TTLEWING" & HD, False)
                            Set1.CEL02License = Licensekey
                            If EntryValue < 2 Then
                                EntryValue = 2
                            End If
                        Case "EC"
                            Set1.CE01Entry = Encryption("STOOLATE" & HD, False)
                            Set1.CE01License = Licensekey
                            If EntryValue < 3 Then
                                EntryValue = 3
                            End If
                        Case "ED"
                            Set1.CE02Entry = Encryption("HEGARDEN" & HD, False)
                            Set1.CE02License = Licensekey
                            If EntryValue < 4 Then
                                EntryValue = 4
                            End If
                        Case "EE"
                            Set1.CE03Entry = Encryption("IAMYOURS" & HD, False)
                            Set1.CE03License = Licensekey
                            If EntryValue < 5 Then
                                EntryValue = 5
                            End If

                        Case "FA"
                            Set1.LE01Entry = Encryption("NKYDOBON" & HD, False)
                            Set1.LE01License = Licensekey
                            ' Unlike EntryValue, LightEntryValue is set outright to the level of
                            ' the key just registered.
                            LightEntryValue = 1
                        Case "FB"
                            Set1.LE02Entry = Encryption("OWSYOUWH" & HD, False)
                            Set1.LE02License = Licensekey
                            LightEntryValue = 2
                        Case "FC"
                            Set1.LE03Entry = Encryption("ENYOURED" & HD, False)
                            Set1.LE03License = Licensekey
                            LightEntryValue = 3
                        Case "GA"
                            Set1.PL01Entry = Encryption("OWNANDOU" & HD, False)
                            Set1.PL01License = Licensekey
                        ' An unknown code leaves every slot untouched, and 329 becomes the message
                        ' number shown by Confirm.
                        Case Else
                            returnerr = 329

                    End Select
                Case Else
                    returnerr = 329
            End Select
        End If
        ' Only the local reference is released; the settings object itself stays loaded.
        Set1 = Nothing
        Return (returnerr)
    End Function

    ''' <summary>
    ''' Marks the key's slot as removed by setting its Entry to "Delete" and leaves the stored
    ''' license string in place. It then recomputes EntryValue or LightEntryValue from the keys
    ''' still registered. It returns 0, or 329 for an unknown length or code.
    ''' </summary>
    Private Function RemoveEntry(ByVal Licensekey As String) As Integer
        Dim idFolder As String = ""
        If Licensekey.Length = 16 Then
            idFolder = Licensekey.Substring(2, 1) & Licensekey.Substring(5, 1)
        End If

        ' The return value is assigned through the function name, so every path that does not set
        ' 329 returns 0.
        RemoveEntry = 0
        Dim Set1 As My.MySettings = My.Settings
        Select Case Licensekey.Length
            Case 11
                Set1.Vol1STDEntry = "Delete"
            Case 10
                Set1.Vol1PROEntry = "Delete"
            Case 12
                Set1.Vol1EXEntry = "Delete"
            Case 16
                Select Case idFolder
                    Case "DD"
                        Set1.Vol1STDEntry = "Delete"
                    Case "DC"
                        Set1.Vol1PROEntry = "Delete"
                    Case "DE"
                        Set1.Vol1EXEntry = "Delete"
                    Case "DF"
                        Set1.Vol2PROEntry = "Delete"
                    Case "DG"
                        Set1.Vol2STDEntry = "Delete"
                    Case "DH"
                        Set1.Vol2EXEntry = "Delete"

                    Case "EA"
                        Set1.CEL01Entry = "Delete"
                        ' EntryValue is lowered only when the removed key was the highest level.
                        ' For example, removing EA while EntryValue is 3 leaves it at 3.
                        If EntryValue <= 1 Then
                            EntryValue = 0
                        End If
                    Case "EB"
                        Set1.CEL02Entry = "Delete"
                        If EntryValue <= 2 Then
                            EntryValue = 1
                        End If
                    ' The new level is the highest key still registered: CEL2 gives 2, CEL1 gives
                    ' 1, neither gives 0. EC's own entry is already marked "Delete" before these
                    ' checks run.
                    Case "EC"
                        Set1.CE01Entry = "Delete"
                        If EntryValue <= 3 Then
                            If IsEntry("CEL2") = True Then
                                EntryValue = 2
                            ElseIf IsEntry("CEL1") = True Then
                                EntryValue = 1
                            Else
                                EntryValue = 0
                            End If
                        End If
                    Case "ED"
                        Set1.CE02Entry = "Delete"
                        If EntryValue <= 4 Then
                            If IsEntry("CE01") = True Then
                                EntryValue = 3
                            ElseIf IsEntry("CEL2") = True Then
                                EntryValue = 2
                            ElseIf IsEntry("CEL1") = True Then
                                EntryValue = 1
                            Else
                                EntryValue = 0
                            End If
                        End If
                    Case "EE"
                        Set1.CE03Entry = "Delete"
                        If EntryValue <= 5 Then
                            If IsEntry("CE02") = True Then
                                EntryValue = 4
                            ElseIf IsEntry("CE01") = True Then
                                EntryValue = 3
                            ElseIf IsEntry("CEL2") = True Then
                                EntryValue = 2
                            ElseIf IsEntry("CEL1") = True Then
                                EntryValue = 1
                            Else
                                EntryValue = 0
                            End If
                        End If
                    ' Removing the first Light key resets LightEntryValue to 0 without checking
                    ' LE02 or LE03.
                    Case "FA"
                        Set1.LE01Entry = "Delete"
                        LightEntryValue = 0
                    Case "FB"
                        Set1.LE02Entry = "Delete"
                        If IsEntry("LE01") = True Then
                            LightEntryValue = 1
                        Else
                            LightEntryValue = 0
                        End If
                    Case "FC"
                        Set1.LE03Entry = "Delete"
                        If IsEntry("LE02") = True Then
                            LightEntryValue = 2
                        ElseIf IsEntry("LE01") = True Then
                            LightEntryValue = 1
                        Else
                            LightEntryValue = 0
                        End If
                    Case "GA"
                        Set1.PL01Entry = "Delete"
                    Case Else
                        RemoveEntry = 329
                End Select
            Case Else
                RemoveEntry = 329
        End Select
        Set1 = Nothing
    End Function
    ''' <summary>
    ''' The web page signals its outcome through its document title. "complete" arms the Finish
    ''' button. "success" and "failure" answer the birth-date check, arming btnNext. Other titles
    ''' are ignored.
    ''' </summary>
    Private Sub WebBrowser1_DocumentTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.DocumentTitleChanged
        Dim titleStr As String = WebBrowser1.DocumentTitle

        Select Case titleStr
            Case "complete"
                btnFinish.Text = fMessage.StringDisplay(24)
                btnFinish.Tag = titleStr
            Case "success"
                grpBorn.Visible = False
                lblBornMessage.Text = fMessage.StringWord(443)
                btnNext.Text = fMessage.StringDisplay(43)
                btnNext.Tag = titleStr
            ' On failure, the retry button and the checkbox for dropping unverified entries are
            ' shown next to btnNext.
            Case "failure"
                grpBorn.Visible = False
                lblBornMessage.Text = fMessage.StringWord(442)
                btnNext.Text = fMessage.StringDisplay(21)
                btnNext.Tag = titleStr
                btnRetry.Visible = True
                chkNoNext.Visible = True

        End Select
        Exit Sub

    End Sub
    ''' <summary>
    ''' Finish either commits or cancels. With Tag "complete", it applies CurLicense (remove in
    ''' Delete mode, register otherwise). It then refreshes the collection, saves, copies the
    ''' entries out through frmBase, updates the main title and closes. Otherwise it asks before
    ''' closing.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click

        Dim Msg As String
        frmBase.Cursor = Cursors.WaitCursor

        If btnFinish.Tag = "complete" Then
            If Me.Tag = "Delete" Then
                RemoveEntry(CurLicense)
            Else
                RegistSetting(CurLicense, True)
            End If
            ' The entry collection is rebuilt from the updated settings before they are saved and
            ' copied out through frmBase.
            EntryCollection()
            My.Settings.Save()
            'Registry
            frmBase.Entry_to_Redistry()

            CurLicense = ""
            btnFinish.Tag = ""

            Dim Msgtmp As String = My.Application.Info.Title
            ' Only for this product name, a suffix for EntryValue 0 to 3 is added to the main
            ' title. Values 4 and 5 leave the plain title.
            If My.Application.Info.ProductName = "Desk Top Harmony CE" Then
                Select Case EntryValue
                    Case Is = 0
                        Msgtmp &= " Trial"
                    Case Is = 1
                        Msgtmp &= " Light"
                    Case Is = 2
                        Msgtmp &= " Light+(Plus)"
                    Case Is = 3
                        Msgtmp &= " Modulate"
                End Select

            End If
            frmBase.Text = Msgtmp

            Me.Close()

        Else

            ' Cancel message 413 is used in Delete mode and 412 otherwise; No is the default
            ' button.
            If Me.Tag = "Delete" Then
                Msg = fMessage.StringWord(413)
            Else
                Msg = fMessage.StringWord(412)
            End If

            If MessageBox.Show(Msg, fMessage.StringDisplay(18), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Me.Close()
            Else
                ' Choosing No returns before the last lines, so frmBase keeps the wait cursor and
                ' Me.Tag keeps its mode.
                Exit Sub
            End If
        End If
        ' Clearing Tag means a later reuse of this form starts in the default mode.
        Me.Tag = ""
        frmBase.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds a code string from a 10, 11 or 12 character key, the machine name and a date. Key
    ''' characters, host characters and date digit pairs are interleaved, and an 8-character product
    ''' code string is spliced in at the host-length position. Decipherment reverses this. Any
    ''' exception yields an empty string.
    ''' </summary>
    Private Function EncryptionB(ByVal Licensekey As String, ByVal ConfirmDay As String) As String
        EncryptionB = ""
        Dim HostName As String = Environment.MachineName
        Dim HostLen As Integer = HostName.Length

        Dim Key As String = ""
        Dim Head As String = ""
        Dim Rear As String = ""
        Dim Middle As String = ""


        Try

            ' The machine name becomes 10 characters. Names longer than 10 take the first five
            ' plus the last five, and the used length is capped at 10. For "PC1", Head is "PC100"
            ' and Rear is "00PC1", giving "PC10000PC1" while HostLen stays 3.
            If HostLen > 10 Then
                Head = HostName.Substring(0, 5)
                Rear = HostName.Substring(HostLen - 5, 5)
                HostLen = 10
            ElseIf HostLen < 5 Then
                Head = HostName
                For j As Integer = HostLen + 1 To 5
                    Head &= "0"
                    Rear &= "0"
                Next j

                Rear &= HostName
            Else
                Head = HostName.Substring(0, 5)
                Rear = HostName.Substring(HostLen - 5, 5)
            End If
            HostName = Head & Rear

            ' Middle needs 12 digits. An empty ConfirmDay gives "190001010000". Otherwise the
            ' slashes are dropped from an eight-digit date and "0000" is added. A shorter value
            ' makes Substring below throw, and the result is an empty string.
            If ConfirmDay = "" Then
                Middle = "190001010000"
            Else
                Dim strWord As String
                For idex As Integer = 0 To ConfirmDay.Length - 1
                    strWord = ConfirmDay.Substring(idex, 1)
                    If strWord <> "/" Then
                        Middle &= strWord
                    End If
                Next idex
                Middle &= "0000"

            End If

            ' 11-character keys are built from six groups: key char, host char, two date digits,
            ' then (except in the last group) key char idex+6 and another host char. That is
            ' 5×6+4=34 characters, plus 8 code characters for a total of 42.
            If Licensekey.Length = 11 Then
                Dim ProductCode As String = "OKEDAWAY"
                Dim lstr As Short = 6
                Dim ReadPos As Short = 0
                For idex As Integer = 0 To lstr - 1
                    Key &= Licensekey.Substring(idex, 1)
                    If ReadPos < HostLen Then
                        Key &= HostName.Substring(ReadPos, 1)
                    Else
                        Key &= "0"
                    End If
                    ReadPos += 1

                    Key &= Middle.Substring(idex * 2, 2)

                    ' The last group stops after the date digits. Key characters 0 to 5 and 6 to
                    ' 10 together cover all 11 characters.
                    If idex < lstr - 1 Then
                        Key &= Licensekey.Substring(idex + lstr, 1)
                        If ReadPos < HostLen Then
                            Key &= HostName.Substring(ReadPos, 1)
                        Else
                            Key &= "0"
                        End If
                        ReadPos += 1
                    End If

                Next

                ' The first six code characters are inserted after HostLen characters and the last
                ' two are appended. Decipherment finds the code by that position.
                EncryptionB = Key.Substring(0, HostLen) & ProductCode.Substring(0, 6) & Key.Substring(HostLen) & ProductCode.Substring(6)
            Else
                ' 10-character keys use five full groups of 6 (30+8=38 characters) with code
                ' "NGROWING". 12-character keys use six groups (36+8=44) with "WNANDOUT".
                Dim lstr As Short
                Dim ProductCode As String = ""
                Select Case Licensekey.Length
                    Case 10
                        lstr = 5
                        ProductCode = "NGROWING"
                    Case 12
                        lstr = 6
                        ProductCode = "WNANDOUT"

                End Select

                Dim ReadPos As Short = 0
                For idex As Integer = 0 To lstr - 1
                    Key &= Licensekey.Substring(idex, 1)
                    If ReadPos < HostLen Then
                        Key &= HostName.Substring(ReadPos, 1)
                    Else
                        Key &= "0"
                    End If
                    ReadPos += 1

                    Key &= Middle.Substring(idex * 2, 2)


                    Key &= Licensekey.Substring(idex + lstr, 1)
                    If ReadPos < HostLen Then
                        Key &= HostName.Substring(ReadPos, 1)
                    Else
                        Key &= "0"
                    End If
                    ReadPos += 1
                Next idex

                EncryptionB = Key.Substring(0, HostLen) & ProductCode.Substring(0, 6) & Key.Substring(HostLen) & ProductCode.Substring(6)
            End If

        Catch ex As Exception
            EncryptionB = ""
        End Try

    End Function

    ''' <summary>
    ''' Reverses EncryptionB for one product code string. It checks that the code sits at the
    ''' host-length position and at the end, and that the host characters match this machine. It
    ''' then returns the key (IsKey True) or the first eight Middle digits (IsKey False). Any
    ''' mismatch or exception gives an empty string.
    ''' </summary>
    Private Function Decipherment(ByVal Code As String, ByVal ProductCode As String, ByVal IsKey As Boolean) As String
        Dim KeyStr As String = ""
        Dim HostName As String = Environment.MachineName
        Dim CheckStr As String
        Dim HostLen As Integer = HostName.Length

        Dim Str As String = ""
        Dim Head As String = ""
        Dim Rear As String = ""
        Dim Tail As String = ""
        Dim Middle As String = ""
        Try

            If HostLen > 10 Then
                Head = HostName.Substring(0, 5)
                Rear = HostName.Substring(HostLen - 5, 5)
                HostLen = 10
            ElseIf HostLen < 5 Then
                Head = HostName
                For j As Integer = HostLen + 1 To 5
                    Head &= "0"
                    Rear &= "0"
                Next j

                Rear &= HostName
            Else
                Head = HostName.Substring(0, 5)
                Rear = HostName.Substring(HostLen - 5, 5)
            End If
            HostName = Head & Rear
            Head = ""
            Rear = ""
            ' The six characters after the host prefix plus the last two must rebuild the product
            ' code exactly.
            CheckStr = Code.Substring(HostLen, 6) & Code.Substring(Code.Length - 2)


            Select Case ProductCode
                Case "NGROWING"
                    Dim lstr As Short = 5

                    ' IndexOf also requires the first occurrence of the code's first six
                    ' characters to be exactly at HostLen, so a key or host character run that
                    ' matches earlier fails.
                    If HostLen = Code.IndexOf(ProductCode.Substring(0, 6)) And CheckStr = ProductCode Then
                        ' The spliced code is removed. For a 38-character code with HostLen 7,
                        ' this keeps characters 0 to 6 and the 23 characters starting at index 13,
                        ' making 30 in all.
                        KeyStr = Code.Substring(0, HostLen) & Code.Substring(HostLen + 6, Code.Length - HostLen - 8)

                        ' Each 6-character group is split back out. Positions 0 and 4 are key
                        ' characters, 1 and 5 are host characters, and 2 to 3 are the date pair.
                        For j As Integer = 0 To lstr - 1
                            Head &= KeyStr.Substring(j * 6, 1)
                            Rear &= KeyStr.Substring(j * 6 + 1, 1)
                            Middle &= KeyStr.Substring(j * 6 + 2, 2)
                            Tail &= KeyStr.Substring(j * 6 + 4, 1)
                            Rear &= KeyStr.Substring(j * 6 + 5, 1)
                        Next j

                        ' Rebuilds the host characters EncryptionB would have used on this
                        ' machine, with "0" past HostLen, for comparison with Rear.
                        Dim KeyStr2 As String = ""
                        For xxj As Integer = 0 To lstr * 2 - 1
                            If xxj < HostLen Then
                                KeyStr2 &= HostName.Substring(xxj, 1)
                            Else
                                KeyStr2 &= "0"
                            End If
                        Next xxj


                        If KeyStr2 = Rear Then
                            If IsKey = True Then
                                Str = Head & Tail
                            Else
                                ' With IsKey False the 8 leading Middle digits are returned; the
                                ' trailing "0000" is dropped.
                                Middle = Middle.Substring(0, 8)
                                Str = Middle
                            End If

                        End If

                    End If
                Case "WNANDOUT"
                    Dim lstr As Short = 6

                    If HostLen = Code.IndexOf(ProductCode.Substring(0, 6)) And CheckStr = ProductCode Then

                        KeyStr = Code.Substring(0, HostLen) & Code.Substring(HostLen + 6, Code.Length - HostLen - 8)

                        For j As Integer = 0 To lstr - 1
                            Head &= KeyStr.Substring(j * 6, 1)
                            Rear &= KeyStr.Substring(j * 6 + 1, 1)
                            Middle &= KeyStr.Substring(j * 6 + 2, 2)
                            Tail &= KeyStr.Substring(j * 6 + 4, 1)
                            Rear &= KeyStr.Substring(j * 6 + 5, 1)
                        Next j

                        Dim KeyStr2 As String = ""
                        For xxj As Integer = 0 To lstr * 2 - 1
                            If xxj < HostLen Then
                                KeyStr2 &= HostName.Substring(xxj, 1)
                            Else
                                KeyStr2 &= "0"
                            End If
                        Next xxj

                        If KeyStr2 = Rear Then

                            If IsKey = True Then
                                Str = Head & Tail
                            Else
                                Middle = Middle.Substring(0, 8)
                                Str = Middle
                            End If
                        End If


                    End If

                ' 11-character keys end in a 4-character group. The last key and host characters
                ' are skipped, so 11 host characters are compared.
                Case "OKEDAWAY"
                    Dim lstr As Short = 6
                    If HostLen = Code.IndexOf(ProductCode.Substring(0, 6)) And CheckStr = ProductCode Then

                        KeyStr = Code.Substring(0, HostLen) & Code.Substring(HostLen + 6, Code.Length - HostLen - 8)
                        For j As Integer = 0 To lstr - 1
                            Head &= KeyStr.Substring(j * 6, 1)
                            Rear &= KeyStr.Substring(j * 6 + 1, 1)
                            Middle &= KeyStr.Substring(j * 6 + 2, 2)
                            If j < lstr - 1 Then
                                Tail &= KeyStr.Substring(j * 6 + 4, 1)
                                Rear &= KeyStr.Substring(j * 6 + 5, 1)
                            End If
                        Next j
                        Dim KeyStr2 As String = ""
                        For xxj As Integer = 0 To lstr * 2 - 2
                            If xxj < HostLen Then
                                KeyStr2 &= HostName.Substring(xxj, 1)
                            Else
                                KeyStr2 &= "0"
                            End If
                        Next xxj

                        If KeyStr2 = Rear Then

                            If IsKey = True Then
                                Str = Head & Tail
                            Else
                                Middle = Middle.Substring(0, 8)
                                Str = Middle
                            End If
                        End If
                    End If


            End Select

        Catch ex As Exception
            ' Too-short input, such as the one-character "N" placeholder from RepairLicense,
            ' throws in Substring and ends here as an empty result.
            Str = ""
        End Try
        Return (Str)

    End Function

    ''' <summary>
    ''' Rebuilds the first-volume license settings from User.LicenseString. The string holds six
    ''' segments in order: key and marker for each of three products. Each segment is either a
    ''' single "N" or a fixed-length code that Decipherment must validate against this machine.
    ''' </summary>
    Public Sub RepairLicense()
        Dim UserCode As String = User.LicenseString
        Dim Licensekey(5) As String
        Dim len As Short

        Dim UserLen As Integer = 0
        Dim ProductCode As String
        Dim LiDateS As String
        ' Segments 1 and 2 are 38 characters long, 3 and 4 are 42, and 5 and 6 are 44, matching
        ' EncryptionB's output for 10, 12... no: for 10, 11 and 12 character keys. Parsing reads
        ' them in that fixed order.
        For i As Integer = 1 To 6
            Select Case i - 1
                Case 0, 1
                    len = 38
                Case 2, 3
                    len = 42
                Case 4, 5
                    len = 44
            End Select
            ' "N" takes one character. The read position advances by 1 instead of the segment
            ' length.
            If UserCode.Substring(UserLen, 1) = "N" Then
                UserLen += 1
                Licensekey(i - 1) = "N"
            Else
                Licensekey(i - 1) = UserCode.Substring(UserLen, len)
                UserLen += len
            End If

        Next i

        Dim Setting As My.MySettings = My.Settings


        For j As Integer = 0 To 5

            Select Case j
                Case 0
                    ' Even segments carry a key. A result that passes IsLicensekey is stored,
                    ' along with the eight-digit date from the same segment.
                    ProductCode = Decipherment(Licensekey(j), "NGROWING", True)
                    If IsLicensekey(ProductCode) = True Then
                        Setting.Vol1PROLicense = ProductCode
                        LiDateS = Decipherment(Licensekey(j), "NGROWING", False)

                        ' The date digits are read as yyyyMMdd with the current culture. A
                        ' malformed date throws, and this method does not catch it.
                        Setting.Vol1PROLiDate = CDate(Date.ParseExact(LiDateS, "yyyyMMdd", Nothing).ToShortDateString)
                    End If

                Case 1
                    ' Odd segments must decode to the product code string itself. That raw code is
                    ' stored as the Entry marker, which Update_Entry later replaces and
                    ' Delete_unknownEntry clears.
                    ProductCode = Decipherment(Licensekey(j), "NGROWING", False)
                    If ProductCode = "NGROWING" Then
                        Setting.Vol1PROEntry = ProductCode

                    End If
                Case 2
                    ' The 11-character key segment stores no date, unlike segments 0 and 4.
                    ProductCode = Decipherment(Licensekey(j), "OKEDAWAY", True)
                    If IsLicensekey(ProductCode) = True Then
                        Setting.Vol1STDLicense = ProductCode
                    End If
                Case 3
                    ProductCode = Decipherment(Licensekey(j), "OKEDAWAY", False)
                    If ProductCode = "OKEDAWAY" Then
                        Setting.Vol1STDEntry = ProductCode
                    End If
                Case 4
                    ProductCode = Decipherment(Licensekey(j), "WNANDOUT", True)
                    If IsLicensekey(ProductCode) = True Then
                        Setting.Vol1EXLicense = ProductCode
                        LiDateS = Decipherment(Licensekey(j), "WNANDOUT", False)
                        Setting.Vol1EXLiDate = CDate(Date.ParseExact(LiDateS, "yyyyMMdd", Nothing).ToShortDateString)

                    End If
                Case 5
                    ProductCode = Decipherment(Licensekey(j), "WNANDOUT", False)
                    If ProductCode = "WNANDOUT" Then
                        Setting.Vol1EXEntry = ProductCode
                    End If
            End Select
        Next

        Setting = Nothing

    End Sub


    ''' <summary>
    ''' Shows the Entry value RegistSetting would store for the "OKEDAWAY" slot on this disk, and
    ''' then the result of calling Encryption on it with True.
    ''' </summary>
    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        Dim strKey As String = Encryption("OKEDAWAY" & CleanUpText(VolumeSerialNumber(), True), False)
        MessageBox.Show(strKey)
        MessageBox.Show(Encryption(strKey, True))
    End Sub

    ''' <summary>
    ''' Shared TextChanged handler for all entry boxes. It moves focus between the four 4-character
    ''' boxes and enables Confirm and Entry only when the visible group holds a complete key. An
    ''' empty box or a hidden group disables both.
    ''' </summary>
    Private Sub txtLicense_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLicense.TextChanged, txtID1.TextChanged, txtID2.TextChanged, txtID3.TextChanged, txtID4.TextChanged, txtLocalID.TextChanged
        Dim tbx As TextBox = CType(sender, TextBox)
        Dim flg As Boolean = False
        With tbx
            If .Text = "" Then

            Else
                If .Parent.Visible = True Then
                    Select Case .Tag
                        ' Boxes tagged 1 to 3 jump to the next box after 4 characters. Both
                        ' buttons are enabled only once the four boxes hold 16 characters in
                        ' total.
                        Case Is < 5
                            If .Text.Length = 4 Then
                                Select Case tbx.Tag
                                    Case 1
                                        txtID2.Focus()
                                    Case 2
                                        txtID3.Focus()
                                    Case 3
                                        txtID4.Focus()
                                End Select
                            End If
                            If txtID1.Text.Length + txtID2.Text.Length + txtID3.Text.Length + txtID4.Text.Length = 16 Then
                                flg = True
                            End If


                        Case 5
                            ' In the single license box the first letter fixes the required
                            ' length: "C" needs 10, "D" needs 11, "E" needs 12. Any other letter
                            ' keeps the buttons disabled.
                            Select Case .Text.Substring(0, 1)
                                Case "C"
                                    If .Text.Length = 10 Then flg = True
                                Case "D"
                                    If .Text.Length = 11 Then flg = True
                                Case "E"
                                    If .Text.Length = 12 Then flg = True
                            End Select

                        ' A local ID needs at least four characters.
                        Case 6
                            If .Text.Length >= 4 Then
                                flg = True
                            End If

                    End Select

                End If
            End If
            If flg = True Then
                btnConfirm.Enabled = True
                btnEntry.Enabled = True
            Else
                btnConfirm.Enabled = False
                btnEntry.Enabled = False
            End If

        End With
    End Sub
    ''' <summary>
    ''' Shared CheckedChanged handler for the three radio buttons. The handler also fires for the
    ''' button being unchecked, so only the newly checked one acts. It shows the input group
    ''' matching its Tag, clears that group and disables the buttons until TextChanged enables them.
    ''' </summary>
    Private Sub rbt16_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbt16.CheckedChanged, rbt12.CheckedChanged, rbt8.CheckedChanged
        Dim rbt As RadioButton = CType(sender, RadioButton)
        If rbt.Checked = True Then
            Select Case rbt.Tag
                Case 0
                    grpGlobal2.Visible = False
                    grpLocal.Visible = False
                    txtID1.Text = ""
                    txtID2.Text = ""
                    txtID3.Text = ""
                    txtID4.Text = ""
                    btnConfirm.Text = fMessage.StringDisplay(16)
                    btnEntry.Enabled = False
                    btnConfirm.Enabled = False
                    grpGlobal1.Top = 70
                    grpGlobal1.Visible = True
                    btnEntry.Visible = True
                    txtID1.Focus()
                Case 1
                    grpGlobal1.Visible = False
                    grpLocal.Visible = False
                    txtLicense.Text = ""
                    btnConfirm.Text = fMessage.StringDisplay(16)
                    btnEntry.Enabled = False
                    btnConfirm.Enabled = False
                    grpGlobal2.Top = 70
                    grpGlobal2.Visible = True
                    btnEntry.Visible = True
                    txtLicense.Focus()
                Case 2
                    grpGlobal1.Visible = False
                    grpGlobal2.Visible = False

                    txtLocalID.Text = ""
                    ' In local mode Confirm is moved and relabelled, and Entry is hidden, because
                    ' local IDs go only through the confirm branch.
                    btnConfirm.Location = New System.Drawing.Point(230, 262)
                    btnConfirm.Visible = True
                    btnConfirm.Text = fMessage.StringDisplay(42)
                    btnConfirm.Enabled = False
                    grpLocal.Top = 70
                    grpLocal.Visible = True
                    btnEntry.Visible = False
                    txtLocalID.Focus()
            End Select
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Keeps the day picker's maximum at the last day of the selected month. The first of the month
    ''' plus one month minus one day gives that day: month 4 gives 30, and February gives 29 in a
    ''' leap year.
    ''' </summary>
    Private Sub nudMonth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudMonth.ValueChanged, nudYear.ValueChanged
        Try
            Dim year As Integer = Convert.ToInt32(nudYear.Value)
            Dim month As Integer = Convert.ToInt32(nudMonth.Value)
            ' An invalid year or month makes DateTime throw. The empty Catch then leaves the
            ' previous maximum in place.
            Dim dt As New DateTime(year, month, 1)
            'Add one month.
            dt = dt.AddMonths(1)
            'Substract one day.
            dt = dt.AddDays(-1)
            'Last day of month.
            nudDay.Maximum = dt.Day.ToString()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' btnNext's Tag comes from the page title. "success" upgrades the raw entry markers, "failure"
    ''' optionally removes them, and both close the form. Any other Tag sends the birth date for
    ''' checking.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            Select Case btnNext.Tag
                Case "success"
                    Update_Entry()
                    Me.Close()
                Case "failure"
                    If chkNoNext.Checked = True Then
                        Delete_unknownEntry()
                    End If
                    Me.Close()
                Case Else
                    ' Year, month and day are joined without separators or zero padding, so month
                    ' 3 and day 7 add "37". The form's Tag is appended after them.
                    Dim strWord As String = "born=" & nudYear.Value.ToString & nudMonth.Value.ToString & nudDay.Value.ToString & Me.Tag.ToString
                    WebBrowser1.Navigate("http://www.vendor-site.example/cgi-bin/checkborn.cgi?" & strWord)

            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces each Entry that still holds the raw product code marker left by RepairLicense with
    ''' the encrypted, disk-bound value, then saves.
    ''' </summary>
    Private Sub Update_Entry()
        Dim HD As String = CleanUpText(VolumeSerialNumber(), True)

        Dim SetTtting As My.MySettings = My.Settings

        If SetTtting.Vol1STDEntry = "OKEDAWAY" Then
            SetTtting.Vol1STDEntry = Encryption("OKEDAWAY" & HD, False)
        End If
        If SetTtting.Vol1PROEntry = "NGROWING" Then
            SetTtting.Vol1PROEntry = Encryption("NGROWING" & HD, False)
        End If
        If SetTtting.Vol1EXEntry = "WNANDOUT" Then
            SetTtting.Vol1EXEntry = Encryption("WNANDOUT" & HD, False)
        End If

        SetTtting.Save()
        SetTtting = Nothing
    End Sub
    ''' <summary>
    ''' Clears both Entry and license for every slot that still holds the raw marker, so unverified
    ''' restored keys are dropped. Then it saves.
    ''' </summary>
    Private Sub Delete_unknownEntry()
        Dim SetTtting As My.MySettings = My.Settings


        If SetTtting.Vol1STDEntry = "OKEDAWAY" Then
            SetTtting.Vol1STDEntry = ""
            SetTtting.Vol1STDLicense = ""
        End If
        If SetTtting.Vol1PROEntry = "NGROWING" Then
            SetTtting.Vol1PROEntry = ""
            SetTtting.Vol1PROLicense = ""
        End If
        If SetTtting.Vol1EXEntry = "WNANDOUT" Then
            SetTtting.Vol1EXEntry = ""
            SetTtting.Vol1EXLicense = ""
        End If

        SetTtting.Save()
        SetTtting = Nothing

    End Sub
    ''' <summary>
    ''' Returns the check panel to its first state. Clearing btnNext's Tag makes the next click send
    ''' the birth date again.
    ''' </summary>
    Private Sub btnRetry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        btnRetry.Visible = False
        grpBorn.Visible = True
        lblBornMessage.Text = fMessage.StringWord(441)
        btnNext.Tag = ""
        btnNext.Text = fMessage.StringDisplay(25)
        chkNoNext.Visible = False
    End Sub

    ''' <summary>
    ''' Opens BuyUrl when it is set, otherwise the default purchase page for the language folder in
    ''' LangFolder(1).
    ''' </summary>
    Private Sub lnkBuy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBuy.LinkClicked
        Dim buyStr As String
        If BuyUrl <> "" Then
            buyStr = BuyUrl
        Else
            buyStr = "http://www.vendor-site.example" & LangFolder(1) & "/index.html"
        End If


        WebSiteOpen(buyStr)

    End Sub
End Class
