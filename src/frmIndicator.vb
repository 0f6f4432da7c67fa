''' <summary>
''' Shows the fields of one entry in cNote's note arrays and some file details as label text, and
''' lets the window unfold in two stages. btnOpen starts Timer1, which grows the form between
''' DefHeight and 200. At the same step it moves fChord down and shrinks it. btnMore starts Timer2,
''' which moves the height between 200 and 600 in the same way. IsOpened1 and IsOpened2 record which
''' direction each timer runs next. The text boxes and the language spinner write straight into
''' Score and User, and several handlers give focus back to fMain.
''' </summary>
Public Class frmIndicator
	''' <summary>既定の高さ</summary>
	Dim DefHeight As Integer = 42
	''' <summary>Timer1が使用中の時にtrue</summary>
	Dim IsOpened1 As Boolean
	''' <summary>Timer2が使用中の時にtrue</summary>
	Dim IsOpened2 As Boolean
	''' <summary>
	''' Each label gets a short prefix and the value at position Index in the matching cNote array,
	''' and Index itself is only read. Dot, Position, Steps and Voice go through CInt, so they show
	''' rounded to whole numbers. The last label shows the total count of colNotes, not an indexed
	''' value.
	''' </summary>
	Public Sub Display(ByRef Index As Integer)
		With cNote
			Me.LArea.Text = "Area=" + CStr(.Area(Index))
			Me.LBar.Text = "Bar=" + CStr(.Bar(Index))
			Me.LDot.Text = "Dot=" + CStr(CInt(.Dot(Index)))
			Me.LFixedVoice.Text = "Fixed=" + CStr(.FixedVoice(Index))
			Me.LLayer.Text = "Layer=" + CStr(.Layer(Index))
			Me.LLocationX.Text = "X=" + CStr(.LocationX(Index))
			Me.LLocationY.Text = "Y=" + CStr(.LocationY(Index))
			Me.LLoched.Text = "Lock=" + CStr(.Locked(Index))
			Me.LNotesName.Text = "NotName=" + .NotesName(Index)
			Me.LPitchNumber.Text = "PitchN=" + CStr(.PitchNumber(Index))
			Me.LPosition.Text = "Posi=" + CStr(CInt(.Position(Index)))
			Me.LSlide.Text = "Slde=" + CStr(.Slide(Index))
			Me.LSteps.Text = "Step=" + CStr(CInt(.Steps(Index)))
			Me.LTag.Text = "Tag=" + .Tag(Index)
			Me.LTieIndex.Text = "Tie=" + CStr(.TieIndex(Index))
			Me.LTieIndexPre.Text = "TiPre=" + CStr(.TieIndexPre(Index))
			Me.LVoice.Text = "Voice=" + CStr(CInt(.Voice(Index)))
			Me.LDuration.Text = "Dur=" + CStr(.Duration(Index))
			Me.LLinkItem.Text = "LnkItm=" & .LinkItem(Index)
			Me.lblLinkOther.Text = "LnkOthr=" & CStr(.LinkOther(Index))
			Me.LIndex.Text = "Index=" & CStr(.NoteIndex(Index))
			Me.LLinkValue.Text = "LnkVlue=" & CStr(.LinkValue(Index))
		End With
		Me.LNotesCount.Text = "ColCount=" + CStr(colNotes.Count)
	End Sub
	''' <summary>
	''' Puts the given name, path and parent into the file labels; unlike the other overload, it
	''' reads no shared state.
	''' </summary>
	Public Sub Display(ByVal Name As String, ByVal Path As String, ByVal Parent As String)
		LFName.Text = Name
		LFParent.Text = "Parent=" + Parent
		LFPath.Text = "Path=" + Path
	End Sub
	Private Sub frmIndicator_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.AutoScroll = False
		' If setting 1 changes the spinner's value, nudLanguage_ValueChanged runs here and sets
		' User.Language to 1 before the label texts below are looked up.
		With nudLanguage
			.Value = 1
		End With
		With fMessage
			Me.Label1.Text = .StringWord(8)
			Me.Label2.Text = .StringDisplay(100)
			Me.Label3.Text = .StringDisplay(66)
			Me.lblVoice.Tag = CInt(0)
			' Label4's text depends on the application's product name.
			If My.Application.Info.ProductName = "Desk Top Harmony 2" Then
				Me.Label4.Text = .StringDisplay(66)
			Else
				Me.Label4.Text = .StringDisplay(65)
			End If
			Me.Label7.Text = .StringWord(29)
			Me.ToolTip1.SetToolTip(btnOpen, .StringWord(22))
			Me.lblSample.Text = .StringDisplay(32)
			Me.ToolTip1.SetToolTip(Me.lblCKey, .StringDisplay(33))
			Me.ToolTip1.SetToolTip(Me.lblInternalChange, .StringDisplay(81))
		End With
	End Sub
	Private Sub nudLanguage_ValueChanged( _
	ByVal sender As System.Object, _
	ByVal e As System.EventArgs) Handles nudLanguage.ValueChanged
		' Reads Value late-bound from sender and narrows it to Short.
		User.Language = CShort(sender.value)
	End Sub
	''' <summary>
	''' Maps a key signature number to fixed-width text giving the German, English and Japanese
	''' names. Positive numbers count sharps and negative ones count flats, so major 0 is C, 1 is G
	''' and -2 is Bb, while minor 0 is A minor. Majors cover -7 to 10 and minors cover -10 to 7; any
	''' other value returns an empty string.
	''' </summary>
	Public Function KeyString(ByVal Key As Short, ByVal IsMinor As Boolean) As String
		Dim ReturnValue As String = ""
		If IsMinor Then
			Select Case Key
				Case 7
					ReturnValue = "ais  A#m  嬰イ短調 "
				Case 6
					ReturnValue = "dis  D#m  嬰ニ短調 "
				Case 5
					ReturnValue = "gis  G#m  嬰ト短調 "
				Case 4
					ReturnValue = "cis  C#m  嬰ハ短調 "
				Case 3
					ReturnValue = "fis  F#m  嬰へ短調 "
				Case 2
					ReturnValue = "h    Bm   ロ短調  "
				Case 1
					ReturnValue = "e    Em   ホ短調  "
				Case 0
					ReturnValue = "a    Am   イ短調  "
				Case -1
					ReturnValue = "d    Dm   ニ短調  "
				Case -2
					ReturnValue = "g    Gm   ト短調  "
				Case -3
					ReturnValue = "c    Cm   ハ短調  "
				Case -4
					ReturnValue = "f    Fm   ヘ短調  "
				Case -5
					ReturnValue = "b    Bbm  変ロ短調 "
				Case -6
					ReturnValue = "es   Ebm  変ホ短調 "
				Case -7
					ReturnValue = "as   Abm  変イ短調 "
				Case -8
					ReturnValue = "des  Dbm  変ニ短調 "
				Case -9
					ReturnValue = "ges  Gbm  変ト短調 "
				Case -10
					ReturnValue = "ces  Cbm  変ハ短調 "
			End Select
		Else
			Select Case Key
				Case 10 'Ais
					ReturnValue = "Ais  A#   嬰イ長調 "
				Case 9
					ReturnValue = "Dis  D#   嬰ニ長調 "
				Case 8
					ReturnValue = "Gis  G#   嬰ト長調 "
				Case 7
					ReturnValue = "Cis  C#   嬰ハ長調 "
				Case 6
					ReturnValue = "Fis  F#   嬰ヘ長調 "
				Case 5
					ReturnValue = "H    B    ロ長調  "
				Case 4
					ReturnValue = "E    E    ホ長調  "
				Case 3
					ReturnValue = "A    A    イ長調  "
				Case 2
					ReturnValue = "D    D    ニ長調  "
				Case 1
					ReturnValue = "G    G    ト長調  "
				Case 0
					ReturnValue = "C    C    ハ長調  "
				Case -1
					ReturnValue = "F    F    ヘ長調  "
				Case -2
					ReturnValue = "B    Bb   変ロ長調 "
				Case -3
					ReturnValue = "Es   Eb   変ホ長調 "
				Case -4
					ReturnValue = "As   Ab   変イ長調 "
				Case -5
					ReturnValue = "Des  Db   変ニ長調 "
				Case -6
					ReturnValue = "Ges  Gb   変ト長調 "
				Case -7
					ReturnValue = "Ces  Cb   変ハ長調 "
			End Select
		End If
		KeyString = ReturnValue
	End Function
	Private Sub frmIndicator_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
		' Keeps the panel as tall as the form while the timers change its height.
		Me.pnlIndicator.Height = Me.Height
	End Sub
	Private Sub lblVoice_Click( _
	ByVal sender As System.Object, _
	ByVal e As System.EventArgs) Handles lblVoice.Click
		frmBase.FinishKeyPress(True)	'キータイプを終了する
	End Sub
	Private Sub btnOpen_Click( _
	ByVal sender As System.Object, _
	ByVal e As System.EventArgs) Handles btnOpen.Click
		' Opening starts only when the score has at least one bar and lblPlay is hidden; each tick
		' is 5 ms apart.
		If Score.Bars > 0 And lblPlay.Visible = False Then
			Me.Timer1.Interval = 5
			Me.Timer1.Enabled = True
		End If
		' Hands focus back to fMain so that keyboard input keeps going there.
		fMain.Select()
	End Sub
	Private Sub btnMore_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnMore.Click
		' Timer2 stops only at 600 going up or at 200 going down, so the height it starts from
		' sets how many steps it takes.
		Me.Timer2.Interval = 5
		Me.Timer2.Enabled = True
		fMain.Select()
	End Sub
	Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
		With My.Settings
			' Clears the stored license and entry strings and sets both date settings to Nothing;
			' nothing here saves the settings.
			.Vol1STDLicense = ""
			.Vol1PROLicense = ""
			.Vol1EXLicense = ""
			.Vol1EXLiDate = Nothing
			.Vol1EXEntry = ""
			.Vol1PROEntry = ""
			.Vol1PROLiDate = Nothing
			.Vol1STDEntry = ""
		End With
	End Sub
	Private Sub txtLicense_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLicense.TextChanged
		Score.ID = Me.txtLicense.Text
	End Sub
	Private Sub txtLocalLisence_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLocalLisence.TextChanged
		User.TextID = Me.txtLocalLisence.Text
	End Sub
	Private Sub chkTimer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimer.CheckedChanged
		fMain.Select()
	End Sub
	''' <summary>
	''' Opening adds 20 per tick: from 42, eight ticks give 202, which is clamped to 200, and then
	''' the tooltip switches to the close text. Closing removes 10 per tick: from 200, sixteen ticks
	''' give 40, which is clamped back to 42. On every tick, fChord moves and resizes the opposite
	''' way by the same step.
	''' </summary>
	Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		With Me
			If IsOpened1 = False Then
				.Height += 20
				fChord.Top += 20
				fChord.Height -= 20
				If .Height >= 200 Then
					.Height = 200
					Me.ToolTip1.SetToolTip(Me.btnOpen, fMessage.StringWord(23))
					Me.Timer1.Enabled = False
					IsOpened1 = True
				End If
			Else
				.Height -= 10
				fChord.Top -= 10
				fChord.Height += 10
				If .Height <= DefHeight Then
					.Height = DefHeight
					Me.ToolTip1.SetToolTip(Me.btnOpen, fMessage.StringWord(22))
					Me.Timer1.Enabled = False
					IsOpened1 = False
				End If
			End If
		End With
	End Sub
	''' <summary>
	''' Each tick changes the height by 40, so from 200 ten ticks reach exactly 600 and ten more
	''' return it to 200.
	''' </summary>
	Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
		With Me
			If IsOpened2 = False Then
				.Height += 40
				fChord.Top += 40
				fChord.Height -= 40
				If .Height >= 600 Then
					.Height = 600
					Me.Timer2.Enabled = False
					IsOpened2 = True
				End If
			Else
				.Height -= 40
				fChord.Top -= 40
				fChord.Height += 40
				If .Height <= 200 Then
					.Height = 200
					Me.Timer2.Enabled = False
					IsOpened2 = False
				End If
			End If
		End With
	End Sub
	Private Sub txtComposer_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtComposer.GotFocus
		Dim intCopyrightLQ As Short
		Dim strCopyright As String
		' CreatorCopyright holds a two-digit length followed by the text. For "03abc", the length
		' is 3 and the text is "abc". When that text is not empty, focus moves to fMain and leaves
		' the composer box.
		If Score.CreatorCopyright <> "" Then
			intCopyrightLQ = CShort(Score.CreatorCopyright.Substring(0, 2))
			strCopyright = Score.CreatorCopyright.Substring(2, intCopyrightLQ)
			If strCopyright <> "" Then
				fMain.Select()
			End If
		End If
	End Sub
End Class
