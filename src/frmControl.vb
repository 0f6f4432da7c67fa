' Plays a four-voice score through the Windows MIDI output device and moves a highlight across the
' score's position labels while it plays. Play_Music turns the note collections into a per-step
' pitch table, ArrayPitch. It then starts one of two clocks: the form timer TimerPlay, which polls
' every tick and advances when msecTempo has elapsed, or the thread-pool timer Threadtimer, which
' posts PlayNote to the UI thread once per period. Both paths share PlayArea, OnNote, PosColor and
' StartFlag, which Pause_Music, ReStart_Music, Stop_Music and Reset also change. The MIDI handle
' is opened when the form loads and closed when it is disposed.
Imports System.Windows.Forms.Application
Imports System.Threading

Public Class frmControl

#Region "外部変数、メソッドの宣言"
    ''' <summary>
    ''' Sends a packed short message: status byte in the low byte, first data byte in the second,
    ''' second data byte in the third.
    ''' </summary>
    Public Declare Auto Function midiOutShortMsg Lib "winmm.dll" _
        Alias "midiOutShortMsg" _
        (ByVal hMidiout As Integer, ByVal dwMsg As UInteger) As UInteger
    Public Declare Auto Function midiOutGetNumDevs Lib "winmm.dll" _
         Alias "midiOutGetNumDevs" () As Integer
    ''' <summary>
    ''' Writes the opened device handle into hmo; a return of zero (MMSYSERR_NOERROR) means success.
    ''' </summary>
    Public Declare Auto Function midiOutOpen Lib "winmm.dll" _
        Alias "midiOutOpen" _
    (ByRef hmo As UInteger, ByVal iDeviceIO As Integer, _
    ByVal dwCallback As Integer, ByVal dwCallbackInstance As Integer, _
    ByVal dwFlags As Integer) As UInteger
    Public Declare Auto Function midiOutReset Lib "winmm.dll" _
        Alias "midiOutReset" (ByVal hMidiOut As Integer) As Integer
    Public Declare Auto Function midiOutClose Lib "winmm.dll" _
        Alias "midiOutClose" (ByVal hMidiout As UInteger) As Integer
#End Region


    Private Const MMSYSERR_NOERROR = 0
    ''' <summary>
    ''' Output handle filled in by midi_set and used by every MIDI call below.
    ''' </summary>
    Private hMidiOut As Integer

    ''' <summary>
    ''' One-based index of the next step to play. Zero means playback has not started or was reset,
    ''' and Play_Music treats any other value as a paused run to resume.
    ''' </summary>
    Private PlayArea As Integer
    ''' <summary>
    ''' Number of steps to play. It is recomputed in Play_Music and trimmed so that trailing steps
    ''' where all four voices rest are not played.
    ''' </summary>
    Private AreaCount As Integer
    ''' <summary>
    ''' Pitch last sounded by each voice, indexes 1 to 4 (0 is unused), so the matching note-off can
    ''' be sent when that voice changes.
    ''' </summary>
    Private OnNote(4) As Short
    ''' <summary>
    ''' Original back colour of the label currently highlighted, put back when the highlight moves
    ''' on or blinks off.
    ''' </summary>
    Private PosColor As Color = Color.BlueViolet
    Private PlayColor As Color = clrPlayStart
    ''' <summary>
    ''' Blink phase for TimerIndicator_Tick, toggled between 0 and 1.
    ''' </summary>
    Private Switch As Short
    ''' <summary>
    ''' Back colour of each position label before playback, keyed by the step number as a string,
    ''' restored when playback ends or resumes.
    ''' </summary>
    Public colPosColor As New Collection
    Private DefHeight As Integer = 42
    ''' <summary>
    ''' Time of the last step on the TimerPlay path; TimerPlay_Tick measures elapsed time from it.
    ''' </summary>
    Private DatStart As DateTime
    ''' <summary>
    ''' Milliseconds per step: 1000 * (60 / BPM) / Resolution. For example, 120 BPM with Resolution
    ''' 4 gives 1000 * 0.5 * 0.25 = 125 ms.
    ''' </summary>
    Private msecTempo As Integer
    ''' <summary>
    ''' True while steps are being played. Pausing clears it, so a step already posted to the UI
    ''' thread is dropped.
    ''' </summary>
    Private StartFlag As Boolean

    ''' <summary>
    ''' Solo state per voice, indexes 1 to 4: 1 when that voice's solo button is on.
    ''' </summary>
    Public ArraySolo(4) As Short

    ''' <summary>
    ''' Alternative clock used when fIndicator.chkTimer is checked. It runs on the thread pool
    ''' rather than on the form's message loop.
    ''' </summary>
    Private Threadtimer As Threading.Timer

    Public Sub New()
        InitializeComponent()
        ' Created with only a callback, the timer has an infinite due time and period, so it stays
        ' idle until Change is called.
        Threadtimer = New Threading.Timer(AddressOf TimerProc)
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread and hands each step to the UI thread, where PlayNote runs.
    ''' </summary>
    Private Sub TimerProc(ByVal state As Object)
        ' BeginInvoke needs a window handle, so ticks that arrive before the handle exists are
        ' skipped.
        If Me.IsHandleCreated Then Me.BeginInvoke(New MethodInvoker(AddressOf PlayNoteIfStarted))

    End Sub

    Private Sub PlayNoteIfStarted()
        ' A tick may already be queued when playback is paused or stopped; checking StartFlag here
        ' discards it.
        If StartFlag Then PlayNote()
    End Sub

#Region "Music Play Events"
    ''' <summary>
    ''' Toggles playback from StartPlayArea: stops when playing, otherwise starts or resumes.
    ''' </summary>
    Public Sub PlayStop_Music()

        If StartFlag Then
            Stop_Music()
        Else
            Play_Music(StartPlayArea)
        End If

    End Sub

    ''' <summary>
    ''' Previews a pitch at velocity 80, first releasing PrePitchNumber when it is positive. A
    ''' PitchNumber of zero or less sends note-off for all 128 notes instead.
    ''' </summary>
    Public Sub PlayOne(ByVal PitchNumber As Short, ByVal PrePitchNumber As Short)

        If PitchNumber > 0 And PrePitchNumber = 0 Then
            Call midi_on(PitchNumber, 80)
        ElseIf PitchNumber > 0 And PrePitchNumber > 0 Then
            Call midi_off(PrePitchNumber)
            Call midi_on(PitchNumber, 80)
        Else
            ' Releases every MIDI note number 0 to 127, because the caller does not say which note
            ' is sounding.
            For Z = 0 To 127
                midi_off(Z)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds the per-step table ArrayPitch(step, voice) and starts a clock. In this table, a
    ''' positive value means start that pitch, 0 means keep the previous note sounding, and -1 means
    ''' rest.
    ''' </summary>
    Public Sub Play_Music(ByVal StartArea As Integer)

        Dim AreaStep As Single
        Dim LeftArera(,) As Single
        Dim GroupArea() As Single
        Dim zFlag As Boolean
        Dim GroupNum As Short
        Dim NoteArea As Integer
        Dim I, J, K, Area As Integer
        Dim TieNote As Short

        Dim SoundNote As clsNotes

        If Score.AreaCount > 0 Then

            If IsLicense = False Then
                MessageBox.Show(fMessage.StringWord(338), fMessage.StringDisplay(20), MessageBoxButtons.OK)
                Exit Sub
            End If

            ' A start of 0 means from the beginning; steps are counted from 1.
            If StartArea = 0 Then StartArea = 1

            ' Nothing is played unless at least one note is enabled and has both a pitch and a
            ' voice.
            If colNotes.Count > 0 Then
                zFlag = True

                For I = 1 To colNotes.Count
                    SoundNote = colNotes(I)
                    If SoundNote.Enabled(I) And SoundNote.PitchNumber(I) > 0 And SoundNote.Voice(I) > 0 Then
                        zFlag = False
                        Exit For
                    End If
                Next
                If zFlag Then Exit Sub

                ' Called with 2 before playing; the end and reset paths call it with 1.
                Call frmBase.Control_Lock(2)

                ' A nonzero PlayArea means a paused run exists, so playback resumes there instead
                ' of rebuilding the table.
                If PlayArea > 0 Then
                    ReStart_Music()
                    Exit Sub
                End If

                ' One step per Resolution unit of each beat. For example, 8 bars of 4 beats at
                ' Resolution 4 gives 128 steps.
                AreaCount = Score.Bars * Score.TimeSignature_Upper * Score.Resolution

                With frmBase
                    .PrgBar.Maximum = AreaCount
                    .PrgBar.Minimum = 0
                    .PrgBar.Value = 0
                    .PrgBar.Visible = True
                    .Cursor = Cursors.WaitCursor
                End With

                fIndicator.lblPlay.Visible = True

                ' Indexes start at 1 for both the step and the voice, so row 0 and column 0 stay
                ' unused.
                ReDim ArrayPitch(AreaCount, 4)

                ReDim LeftArera(AreaCount, 4)

                ' First pass: record, for each voice, the step where each note starts and its
                ' length in LeftArera.
                For I = 1 To AreaCount

                    For J = 1 To colAreaNotesIndex(I).Count
                        NoteArea = colAreaNotesIndex(I)(J)
                        TieNote = cNote.Voice(NoteArea)

                        ' Notes with no voice (0) are skipped.
                        If TieNote > 0 Then
                            ' A note tied to an earlier note starts nothing new. Its length is
                            ' added to the nearest earlier step where the same voice has a
                            ' recorded length.
                            If cNote.TieIndexPre(NoteArea) > 0 Then
                                For K = I - 1 To 1 Step -1
                                    If LeftArera(K, TieNote) > 0 Then
                                        LeftArera(K, TieNote) += cNote.Duration(NoteArea)
                                        Exit For
                                    End If
                                Next
                            Else
                                ArrayPitch(I, TieNote) = cNote.PitchNumber(NoteArea)
                                LeftArera(I, TieNote) = cNote.Duration(NoteArea)
                            End If
                        End If
                    Next

                    frmBase.PrgBar.Increment(1)

                Next

                ' Second pass: GroupArea(voice) holds how much of the current note is still left
                ' to sound.
                ReDim GroupArea(4)
                ' Length consumed per step. For example, a lower signature of 4 with Resolution 4
                ' gives 1/16, so a length of 0.25 sounds for 1 start step plus 3 hold steps
                ' (0.1875, 0.125, 0.0625) before the voice rests.
                AreaStep = 1 / (Score.TimeSignature_Lower * Score.Resolution)

                ' Area tracks the first step of the current run in which all four voices rest; any
                ' step with a sounding voice sets it back to 0.
                For J = 1 To AreaCount
                    GroupNum = 0
                    For I = 1 To 4
                        If ArrayPitch(J, I) > 0 Then
                            GroupArea(I) = LeftArera(J, I)
                            GroupArea(I) -= AreaStep
                        ElseIf GroupArea(I) > 0 Then
                            ArrayPitch(J, I) = 0
                            GroupArea(I) -= AreaStep
                        Else
                            ArrayPitch(J, I) = -1
                            GroupNum += 1
                        End If
                    Next
                    ' GroupNum counts the voices resting at this step, so 4 means the whole step
                    ' is silent.
                    If GroupNum = 4 And Area = 0 Then
                        Area = J
                    ElseIf GroupNum < 4 Then
                        Area = 0
                    End If
                Next

                ' When the score ends in silence, playback stops just before the silent run.
                If Area > 0 Then
                    AreaCount = Area - 1
                End If

                ' Param hold in collection
                colPosColor.Clear()
                ' collblPos and colPosColor share the same one-based step numbering.
                For I = 1 To AreaCount
                    Dim lblNote As Label = collblPos(I)
                    colPosColor.Add(lblNote.BackColor, CStr(I), Nothing, Nothing)
                Next

                ' PlayNote restores the label before the current step to PosColor, so for a later
                ' start PosColor must first hold that label's real colour.
                If StartArea > 1 Then
                    Dim lblStart As Label = collblPos(StartArea - 1)
                    Me.PosColor = lblStart.BackColor
                End If

                ' Computed here and in ReStart_Music from the track bar, so a tempo change takes
                ' effect at each start or resume.
                msecTempo = 1000 * (60 / trbTempo.Value) * (1 / Score.Resolution)
                PlayArea = StartArea

                ' The form timer polls every millisecond; TimerPlay_Tick decides from DatStart and
                ' msecTempo when a step is due.
                TimerPlay.Interval = 1
                DatStart = Now
                StartFlag = True

                With frmBase
                    .PrgBar.Value = 0
                    .PrgBar.Visible = False
                    .Cursor = Cursors.Default
                End With

                ' A due time of 0 plays the first step at once, and each later step follows every
                ' msecTempo ms.
                If fIndicator.chkTimer.Checked Then
                    Threadtimer.Change(0, msecTempo)
                Else
                    Me.TimerPlay.Enabled = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops both clocks and the blink timer, silences every note, then returns all playback state
    ''' to idle through Reset.
    ''' </summary>
    Public Sub Stop_Music()

        ' -1 for both due time and period disables the timer.
        Threadtimer.Change(-1, -1)
        For Z = 0 To 127
            midi_off(Z) 'Stop Musics
        Next
        Me.TimerPlay.Enabled = False
        Me.TimerIndicator.Enabled = False

        Call Reset()

    End Sub

    ''' <summary>
    ''' Toggles between pause and resume. It checks the clock chosen by fIndicator.chkTimer, because
    ''' only that clock is running.
    ''' </summary>
    Public Sub Pause_Music()
        Dim Z As Integer
        Dim lblNote As Label

        ' On this path StartFlag shows whether playback is running, since the thread-pool timer
        ' exposes no enabled state.
        If fIndicator.chkTimer.Checked Then
            If StartFlag Then
                For Z = 0 To 127
                    midi_off(Z) 'Stop Musics
                Next

                Me.Threadtimer.Change(-1, -1)
                StartFlag = False
                ' PlayArea already points past the step last shown, so PlayArea - 1 is the
                ' highlighted label; it gets its own colour back before it starts blinking.
                If PlayArea > 1 Then
                    lblNote = collblPos(PlayArea - 1)
                    lblNote.BackColor = PosColor
                End If
                fIndicator.lblPlay.Text = "Pause"
                ' The last played label then blinks every 250 ms until playback resumes.
                Me.TimerIndicator.Interval = 250
                Me.TimerIndicator.Start()
            Else
                If PlayArea > 0 Then ReStart_Music()
            End If
        Else
            If Me.TimerPlay.Enabled Then
                For Z = 0 To 127
                    midi_off(Z) 'Stop Musics
                Next

                Me.TimerPlay.Stop()
                StartFlag = False
                If PlayArea > 1 Then
                    lblNote = collblPos(PlayArea - 1)
                    lblNote.BackColor = PosColor
                End If
                fIndicator.lblPlay.Text = "Pause"
                Me.TimerIndicator.Interval = 250
                Me.TimerIndicator.Start()
            Else
                If PlayArea > 0 Then ReStart_Music()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resumes a paused run from the step that was showing when it paused.
    ''' </summary>
    Private Sub ReStart_Music()
        Dim lblNote As Label

        ' Steps back one because PlayArea had already advanced past the step last played.
        PlayArea -= 1
        Me.TimerIndicator.Stop()
        fIndicator.lblPlay.Text = "Play"

        StartFlag = True
        ' Every label gets its saved colour back, which also ends the blink left by pausing.
        For I = 1 To colPosColor.Count
            lblNote = collblPos(I)
            lblNote.BackColor = colPosColor(I)
        Next
        ' Recomputed so that a tempo change made while paused takes effect.
        msecTempo = 1000 * (60 / trbTempo.Value) * (1 / Score.Resolution)
        If fIndicator.chkTimer.Checked Then
            Threadtimer.Change(0, msecTempo)
        Else
            Me.TimerPlay.Start()
        End If

    End Sub

    ''' <summary>
    ''' Returns 1 once the output device is open, or 0 after showing a message when no MIDI output
    ''' device exists or opening fails.
    ''' </summary>
    Private Function midi_set() As Integer 'Initialize: obtain the device number of the standard MIDI.
        Dim dw As Integer
        Dim ret As UInteger

        dw = midiOutGetNumDevs() 'MIDI device Is numbered from 0.
        If dw = 0 Then
            MessageBox.Show(fMessage.StringWord(211))
            Return 0
        End If
        ' Device ID -1 is MIDI_MAPPER, which lets Windows choose the default output; no callback
        ' is requested.
        ret = midiOutOpen(hMidiOut, -1, 0, 0, 0)
        If ret <> MMSYSERR_NOERROR Then
            MessageBox.Show(fMessage.StringWord(212))
            Return 0
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Resets the device, which turns off its notes, before releasing the handle.
    ''' </summary>
    Private Sub midi_end() 'Close MIDI device
        Dim ret As UInteger
        ret = midiOutReset(hMidiOut)
        ret = midiOutClose(hMidiOut)
    End Sub

    ''' <summary>
    ''' Program change on channel 1: status &amp;HC0 plus the program number in the second byte. For
    ''' example, program 25 gives &amp;H19C0.
    ''' </summary>
    Private Sub midi_ProgramChange(ByVal ProgramNumber As Short)
        Dim param, ret As UInteger

        param = &HC0 + ProgramNumber * &H100
        ret = midiOutShortMsg(hMidiOut, param)

    End Sub

    ''' <summary>
    ''' Note-on on channel 1. For example, note 60 at velocity 80 packs as &amp;H90 + &amp;H3C00 +
    ''' &amp;H500000 = &amp;H503C90.
    ''' </summary>
    Private Sub midi_on(ByVal note As Integer, ByVal Velocity As Integer)
        Dim ret, param As UInteger

        ' Output Midi
        param = &H90 + (note * &H100) + (Velocity * &H10000)
        ret = midiOutShortMsg(hMidiOut, param)
    End Sub

    ''' <summary>
    ''' Note-off on channel 1 with release velocity 0.
    ''' </summary>
    Private Sub midi_off(ByVal note As Integer)
        Dim ret, param As UInteger

        ' Output Midi
        param = &H80 + (note * &H100)
        ret = midiOutShortMsg(hMidiOut, param)
    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Disposes the timer first so no further tick can reach the MIDI handle once it is closed.
    ''' </summary>
    Private Sub frmControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Threadtimer.Dispose()
        Call midi_end()
    End Sub

    ''' <summary>
    ''' A failed open is reported here as well as inside midi_set, so the user sees two messages.
    ''' </summary>
    Private Sub frmControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If midi_set() = 0 Then
            MessageBox.Show(fMessage.StringWord(210))
        End If

        trbTempo.Value = 120 'Default
        lblTempo.Text = "BPM=" & trbTempo.Value
        TimerIndicator.Interval = 500
        cmbInst.SelectedIndex = 0

        StartPlayArea = 0

        With fMessage

            Label1.Text = .StringWord(24)
            Label2.Text = .StringWord(25)
            Label3.Text = .StringWord(30)

            ToolTip1.SetToolTip(Me.lblBars, .StringWord(5))
            ToolTip1.SetToolTip(Me.lblBeat, .StringWord(6))
            ToolTip1.SetToolTip(Me.trbTempo, .StringWord(24))
            ToolTip1.SetToolTip(Me.cmbInst, .StringWord(25))
            ToolTip1.SetToolTip(Me.nudProgramChange, .StringWord(328))
            ToolTip1.SetToolTip(Me.btnSolo1, .StringWord(104))
            ToolTip1.SetToolTip(Me.btnSolo2, .StringWord(105))
            ToolTip1.SetToolTip(Me.btnSolo3, .StringWord(106))
            ToolTip1.SetToolTip(Me.btnSolo4, .StringWord(107))

        End With

    End Sub

    ''' <summary>
    ''' The form timer path picks up the new msecTempo on its next tick. A running thread-pool timer
    ''' keeps the period it was given until the next start or resume.
    ''' </summary>
    Private Sub trbTempo_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbTempo.Scroll
        Dim TempoValue As Integer = trbTempo.Value

        If Score.AreaCount > 0 Then
            lblTempo.Text = "BPM=" & CStr(TempoValue)
            Score.Tempo = TempoValue
            ' Same per-step formula used in Play_Music.
            msecTempo = 1000 * (60 / TempoValue) * (1 / Score.Resolution)
        End If

        fMain.Select()

    End Sub

#End Region

#Region "Feasible Area Set"
    ''' <summary>
    ''' Delegate types used to call the setters below again on the thread that owns the control.
    ''' </summary>
    Private Delegate Sub delegate_SetBars(ByVal Text As String)
    Private Delegate Sub delegate_SetBeat(ByVal Text As String)
    Private Delegate Sub delegate_Scroll(ByVal Value As Label)
    Private Delegate Sub delegate_SetIndicator(ByVal Play As Boolean)

    ''' <summary>
    ''' Like the three setters that follow, it writes directly when on the UI thread and otherwise
    ''' uses a blocking Invoke.
    ''' </summary>
    Private Sub SetBars(ByVal Text As String)
        If Me.lblBars.InvokeRequired Then
            Dim deleg As New delegate_SetBars(AddressOf SetBars)
            Me.lblBars.Invoke(deleg, New Object() {Text})
        Else
            Me.lblBars.Text = Text
        End If
    End Sub

    Private Sub SetBeat(ByVal Text As String)
        If Me.lblBeat.InvokeRequired Then
            Dim deleg As New delegate_SetBeat(AddressOf SetBeat)
            Me.lblBeat.Invoke(deleg, New Object() {Text})
        Else
            Me.lblBeat.Text = Text
        End If
    End Sub

    ''' <summary>
    ''' Scrolling the score form is routed through the thread that owns fMain.
    ''' </summary>
    Private Sub SetScroll(ByVal LB As Label)
        If fMain.InvokeRequired Then
            Dim deleg As New delegate_Scroll(AddressOf SetScroll)
            fMain.Invoke(deleg, New Object() {LB})
        Else
            fMain.ScrollControlIntoView(LB)
        End If
    End Sub

    Private Sub SetIndicator(ByVal Play As Boolean)
        If fIndicator.lblPlay.InvokeRequired Then
            Dim deleg As New delegate_SetIndicator(AddressOf SetIndicator)
            fIndicator.lblPlay.Invoke(deleg, New Object() {Play})
        Else
            fIndicator.lblPlay.Visible = Play
        End If
    End Sub

    ''' <summary>
    ''' Plays one step for the thread-pool path and moves the highlight. It does the same work as
    ''' TimerPlay_Tick, but all display updates go through the thread-checking setters.
    ''' </summary>
    Private Sub PlayNote()

        Dim lblBefore As Label
        Dim I As Integer
        Dim Velocity As Short
        Dim lblNote As Label
        Dim lblScroll As Label
        Dim vScroll, J As Integer
        Dim lblCheck As Label
        Dim chind As ChordLabel
        Dim ix As Integer

        ' Past the last step, playback ends: the timer is stopped, notes are silenced, the labels
        ' get their colours back and state returns to idle.
        If PlayArea > AreaCount Then
            Me.Threadtimer.Change(-1, -1)

            For Z = 0 To 127
                midi_off(Z)
            Next

            ' PlayArea is AreaCount + 1 here, so this is the label of the last step played.
            lblBefore = collblPos(PlayArea - 1)
            lblBefore.BackColor = PosColor

            SetBars("0")
            SetBeat("0")
            StartFlag = False

            For I = 1 To colPosColor.Count
                lblNote = collblPos(I)
                lblNote.BackColor = colPosColor(I)
            Next

            For I = 1 To 4
                OnNote(I) = 0
            Next
            PlayArea = 0
            SetIndicator(False)
            Call frmBase.Control_Lock(1)

            Exit Sub
        End If

        ' A voice whose entry is nonzero either starts a new note or rests, so its previous note
        ' is released. An entry of 0 means a hold, and the note is left sounding.
        If PlayArea > 1 Then
            lblBefore = collblPos(PlayArea - 1)
            lblBefore.BackColor = PosColor
            For J = 1 To 4
                If ArrayPitch(PlayArea, J) <> 0 Then Call midi_off(OnNote(J))
            Next
        End If

        ' Voices 1 and 4 play at velocity 100, voices 2 and 3 at 85.
        For J = 1 To 4
            If J = 1 Or J = 4 Then
                Velocity = 100
            Else
                Velocity = 85
            End If
            If ArrayPitch(PlayArea, J) > 0 Then
                ' An invisible lblSolo means no solo is active, so every voice plays; otherwise
                ' only voices with ArraySolo = 1 sound.
                If ArraySolo(J) = 1 Or fIndicator.lblSolo.Visible = False Then
                    Call midi_on(ArrayPitch(PlayArea, J), Velocity)
                    OnNote(J) = ArrayPitch(PlayArea, J)
                End If
            ElseIf ArrayPitch(PlayArea, J) < 0 Then
                ' A rest clears the voice's remembered note, so no note-off is sent for it at the
                ' next step.
                OnNote(J) = 0
            End If
        Next

        If PlayArea > 0 Then
            If Me.PlayArea > 1 Then
                lblBefore = collblPos(PlayArea - 1)
                lblBefore.BackColor = PosColor
            End If

            lblNote = collblPos(PlayArea)
            PosColor = lblNote.BackColor

            ' Bar number from the step. For example, 4 beats at Resolution 4 gives 16 steps per
            ' bar, so step 22 is bar (21 \ 16) + 1 = 2.
            SetBars(CStr((PlayArea - 1) \ (Score.TimeSignature_Upper * Score.Resolution) + 1))
            ' Beat within the bar, rounded up to whole beats. Step 22 gives 21 Mod 16 = 5, then (5
            ' + 1 + 3) \ 4 = 2, so beat 2.
            SetBeat(CStr(((PlayArea - 1) Mod (Score.TimeSignature_Upper * Score.Resolution) + 1 + Score.Resolution - 1) \ Score.Resolution))

            lblNote.BackColor = clrPlayStart

            vScroll = 271

            ' When the label lies beyond the right edge, the view jumps ahead to the furthest
            ' label less than one form width to its right.
            If lblNote.Location.X + fMain.picScore.Location.X > fMain.Width Then
                lblScroll = collblPos(1)
                For ix = 1 To Score.AreaCount
                    lblCheck = collblPos(ix)
                    ' The search starts with label 1 and keeps the rightmost label that passes
                    ' every test.
                    If lblCheck.Location.X > lblNote.Location.X And lblCheck.Location.X - lblNote.Location.X < fMain.Width And lblCheck.Location.X > lblScroll.Location.X Then lblScroll = lblCheck
                Next
                SetScroll(lblScroll)
            ElseIf lblNote.Location.X < fMain.Width Then
                SetScroll(lblNote)
            End If

            ' Vertical scrolling uses the same step's chord label when the note label sits low on
            ' the form.
            If lblNote.Location.Y + vScroll > fMain.Height Then
                chind = colChordLabel(PlayArea)
                SetScroll(chind)
            ElseIf lblNote.Location.Y < fMain.Height Then
                SetScroll(lblNote)
            End If
        End If

        ' Advances to the next step; the end test above runs when PlayArea exceeds AreaCount.
        PlayArea += 1

    End Sub

    ''' <summary>
    ''' Clock for the form timer path: it runs every millisecond and plays a step only once
    ''' msecTempo has passed since DatStart.
    ''' </summary>
    Private Sub TimerPlay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPlay.Tick
        Dim TimeDiffrence As TimeSpan = Now - DatStart
        ' Builds elapsed milliseconds from the seconds and milliseconds parts of the span.
        Dim msecp As Integer = TimeDiffrence.Milliseconds + TimeDiffrence.Seconds * 1000
        Dim chind As ChordLabel
        Dim lblNote As Label
        Dim Velocity As Short
        Dim J As Integer
        Dim lblBefore As Label
        Dim lblScroll As Label
        Dim lblCheck As Label
        Dim vScroll, ix As Integer

        ' DatStart is reset before the step's work, so the next interval is measured from this
        ' moment.
        If msecp >= msecTempo Or StartFlag = False Then
            DatStart = Now
            StartFlag = True

            If PlayArea > AreaCount Then

                TimerPlay.Enabled = False
                For Z = 0 To 127
                    midi_off(Z)
                Next
                lblBefore = collblPos(PlayArea - 1)
                lblBefore.BackColor = PosColor
                Call Reset()
                Exit Sub
            End If

            ' Same release and note-on rules as PlayNote: holds (0) keep sounding and solo filters
            ' voices.
            If Me.PlayArea > 1 Then
                lblBefore = collblPos(PlayArea - 1)
                lblBefore.BackColor = PosColor
                For J = 1 To 4
                    If ArrayPitch(PlayArea, J) <> 0 Then Call midi_off(OnNote(J))
                Next
            End If

            For J = 1 To 4
                If J = 1 Or J = 4 Then
                    Velocity = 100
                Else
                    Velocity = 85
                End If
                If ArrayPitch(PlayArea, J) > 0 Then
                    If ArraySolo(J) = 1 Or fIndicator.lblSolo.Visible = False Then
                        Call midi_on(ArrayPitch(PlayArea, J), Velocity)
                        OnNote(J) = ArrayPitch(PlayArea, J)
                    End If
                ElseIf ArrayPitch(PlayArea, J) < 0 Then
                    OnNote(J) = 0
                End If
            Next

            If Me.PlayArea > 1 Then
                lblBefore = collblPos(PlayArea - 1)
                lblBefore.BackColor = PosColor
            End If

            lblNote = collblPos(PlayArea)
            PosColor = lblNote.BackColor

            lblNote.BackColor = clrPlayStart

            lblBars.Text = CStr((PlayArea - 1) \ (Score.TimeSignature_Upper * Score.Resolution) + 1)
            lblBeat.Text = CStr(((PlayArea - 1) Mod (Score.TimeSignature_Upper * Score.Resolution) + 1 + Score.Resolution - 1) \ Score.Resolution)

            vScroll = 271
            ' Same jump-ahead horizontal scroll as PlayNote, called directly because this handler
            ' already runs on the UI thread.
            If lblNote.Location.X + fMain.picScore.Location.X > fMain.Width Then
                lblScroll = collblPos(1)
                For ix = 1 To Score.AreaCount
                    lblCheck = collblPos(ix)
                    If lblCheck.Location.X > lblNote.Location.X And lblCheck.Location.X - lblNote.Location.X < fMain.Width And lblCheck.Location.X > lblScroll.Location.X Then lblScroll = lblCheck
                Next
                fMain.ScrollControlIntoView(lblScroll)
            ElseIf lblNote.Location.X < fMain.Width Then
                fMain.ScrollControlIntoView(lblNote)
            End If

            ' Here the vertical test uses the chord label's own position, not the note label's.
            chind = colChordLabel(PlayArea)
            If chind.Location.Y + vScroll > fMain.Height Then
                fMain.ScrollControlIntoView(chind)
            ElseIf chind.Location.Y < fMain.Height Then
                fMain.ScrollControlIntoView(lblNote)
            End If

            PlayArea += 1

        End If

    End Sub

    ''' <summary>
    ''' Sends the program at once, so later notes use the new instrument sound.
    ''' </summary>
    Private Sub nupProgramChange_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudProgramChange.ValueChanged
        midi_ProgramChange(nudProgramChange.Value)
        Score.Instruments = CShort(nudProgramChange.Value)
        ' Programs form 16 families of 8, so program 25 selects index 3.
        ' cmbInst_SelectedIndexChanged keeps the program when it already lies in the chosen
        ' family.
        cmbInst.SelectedIndex = CLng(nudProgramChange.Value) \ 8
        fMain.Select()
    End Sub

    ''' <summary>
    ''' While paused, alternates the last played label between the play colour and its own colour on
    ''' each tick.
    ''' </summary>
    Private Sub TimerIndicator_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerIndicator.Tick
        Dim lblNote As Label = collblPos(PlayArea - 1)

        ' Switch keeps the phase between ticks.
        If Switch = 0 Then
            lblNote.BackColor = clrPlayStart
            Switch = 1
        Else
            lblNote.BackColor = PosColor
            Switch = 0
        End If

    End Sub

    ''' <summary>
    ''' Returns playback state to idle after a stop or when the last step on the form timer path
    ''' finishes.
    ''' </summary>
    Private Sub Reset()

        For I = 1 To colPosColor.Count
            ' Called once for each step recorded in colPosColor, with the step number as argument.
            fMain.CheckNotePitch(I)
        Next
        For I = 1 To 4
            OnNote(I) = 0
        Next
        PlayArea = 0
        lblBars.Text = CStr(0)
        lblBeat.Text = CStr(0)
        fIndicator.lblPlay.Visible = False
        fIndicator.lblPlay.Text = "Play"
        StartFlag = False
        Call frmBase.Control_Lock(1)

        ' The counters then show the start position. With StartPlayArea 0, integer division
        ' truncates toward zero, so the bar shows 1 and the beat shows 0.
        lblBars.Text = CStr((StartPlayArea - 1) \ (Score.TimeSignature_Upper * Score.Resolution) + 1)
        lblBeat.Text = CStr(((StartPlayArea - 1) Mod (Score.TimeSignature_Upper * Score.Resolution) + 1 + Score.Resolution - 1) \ Score.Resolution)

    End Sub

    ''' <summary>
    ''' Shared by all four solo buttons; each button's Tag holds its voice number, 1 to 4.
    ''' </summary>
    Private Sub btnSolo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSolo1.Click, btnSolo2.Click, btnSolo3.Click, btnSolo4.Click
        Dim w As Button = CType(sender, Button)
        Dim Z As Short
        Dim I As Integer

        With w
            ' Turning a solo on shows the solo indicator, which makes PlayNote and TimerPlay_Tick
            ' sound only soloed voices.
            If ArraySolo(CInt(.Tag)) = 0 Then
                .BackColor = Color.LightGoldenrodYellow
                .ForeColor = Color.DimGray
                ArraySolo(CInt(.Tag)) = 1
                If fIndicator.lblSolo.Visible = False Then fIndicator.lblSolo.Visible = True
            Else
                .BackColor = Color.DimGray
                .ForeColor = Color.Orange
                ArraySolo(CInt(.Tag)) = 0
                ' The indicator is hidden again only when no voice is still soloed, so all voices
                ' play again.
                For I = 1 To 4
                    If ArraySolo(I) = 1 Then Z += 1
                Next
                If Z = 0 Then fIndicator.lblSolo.Visible = False
            End If
        End With

        fMain.Select()
    End Sub

    ''' <summary>
    ''' Choosing an instrument family moves the program to the family's first entry unless it is
    ''' already inside that family.
    ''' </summary>
    Private Sub cmbInst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInst.SelectedIndexChanged
        ' For example, family 3 with program 10 sets the program to 24. The nudProgramChange
        ' handler then sends it and sets the same index again, so there is no loop.
        If CLng(nudProgramChange.Value) \ 8 <> cmbInst.SelectedIndex Then nudProgramChange.Value = cmbInst.SelectedIndex * 8
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Runs on mouse down rather than click; each button's Tag holds the signed BPM step.
    ''' </summary>
    Private Sub btnSlowFast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSlow.MouseDown, btnFast.MouseDown
        Dim NewTempo As Integer = trbTempo.Value + CShort(sender.Tag)
        ' A step that would leave the track bar's range is ignored, so the tempo stays where it
        ' was.
        If NewTempo >= trbTempo.Minimum And NewTempo <= trbTempo.Maximum Then trbTempo.Value = NewTempo
        lblTempo.Text = "BPM=" & trbTempo.Value
        fMain.Select()
    End Sub

#End Region

#Region "Chord Assistant Setting"

    ''' <summary>
    ''' A value of 0 is marked with a salmon background.
    ''' </summary>
    Private Sub nudChordAssistant_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudChordAssistant.ValueChanged
        If nudChordAssistant.Value = 0 Then
            nudChordAssistant.BackColor = Color.Salmon
        Else
            nudChordAssistant.BackColor = Color.White
        End If
    End Sub

    Private Sub nudCorrection_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudCorrection.ValueChanged

        If nudCorrection.Value = 0 Then
            nudCorrection.BackColor = Color.Salmon
        Else
            nudCorrection.BackColor = Color.White
        End If

        ' Values below 2 clear the stored corrections and reset MaxCorrectIndex before the
        ' messages are rebuilt.
        If nudCorrection.Value < 2 Then
            colCorrect.Clear()
            MaxCorrectIndex = 0
            fMessage.ReMake_Message()
        End If

    End Sub

    ''' <summary>
    ''' A second handler for the same event, overloaded by its sender type; it passes the value to
    ''' frmBase unchanged.
    ''' </summary>
    Private Sub nudChordAssistant_ValueChanged(ByVal sender As System.Windows.Forms.NumericUpDown, ByVal e As System.EventArgs) Handles nudChordAssistant.ValueChanged
        frmBase.Correction_Changed(sender.Value)
    End Sub

    Private Sub nudCorrection_ValueChanged(ByVal sender As System.Windows.Forms.NumericUpDown, ByVal e As System.EventArgs) Handles nudCorrection.ValueChanged
        ' Passes the correction value plus 10. For example, 3 is sent as 13.
        frmBase.Correction_Changed(sender.Value + 10)
    End Sub

    ''' <summary>
    ''' Previews one pitch for Time milliseconds, but only while the monitor menu item is checked.
    ''' </summary>
    Public Sub OneNotePlay(ByVal PitchNumber As Integer, ByVal Time As Integer)
        If frmBase.MonitorMToolStripMenuItem.Checked Then
            Call PlayOne(PitchNumber, 0)
            TimerOneNote.Interval = Time
            TimerOneNote.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Fires once: it silences all notes and then disables itself.
    ''' </summary>
    Private Sub TimerOneNote_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerOneNote.Tick
        Call PlayOne(0, 0)
        TimerOneNote.Enabled = False
    End Sub

#End Region


End Class
