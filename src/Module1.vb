Module Module1

    ''' <summary>
    ''' One shared instance, centred horizontally and vertically; it is a mutable object, so a
    ''' caller that changes its alignment changes it for every later drawing that uses it.
    ''' </summary>
    Public StringFormat As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}

    'Product name & Version
    Public Const DTHProductName As String = "DeskTopHarmony"
    Public Const DTHProductVersion As Integer = 2
    Public Const DTHFileVersion As Integer = 1

    ' Define language (J or E)
    Public Const DTHLanguage As Integer = 1

    ' Application entry value
    Public Const V1ST As String = "OKEDAWAY"
    ''' <summary>
    ''' Each eight-character value in this group, V1ST through LE03 and PL01, is what IsEntry
    ''' expects in the first eight characters of a decoded entry setting for its product code; the
    ''' rest of the decoded text must equal the volume serial number as CleanUpText returns it.
    ''' </summary>
    Public Const V1PR As String = "NGROWING"
    Public Const V1EX As String = "WNANDOUT"
    Public Const V2PR As String = "THETRUTH"
    Public Const V2SD As String = "EHIGHWAY"
    Public Const V2EX As String = "OBESOSAD"
    Public Const V3PR As String = "EDAWOMAN"
    Public Const CEL1 As String = "TOMBLUES"
    Public Const CEL2 As String = "TTLEWING"
    Public Const CE01 As String = "STOOLATE"
    Public Const CE02 As String = "HEGARDEN"
    Public Const CE03 As String = "IAMYOURS"
    Public Const LE01 As String = "NKYDOBON"
    Public Const LE02 As String = "OWSYOUWH"
    Public Const LE03 As String = "ENYOURED"
    Public Const PL01 As String = "OWNANDOU"
    ''' <summary>
    ''' SetEdit never adds the edited marker for a score whose Score.ID equals this value, so such a
    ''' score cannot become edited through SetEdit.
    ''' </summary>
    Public Const TitleID As String = "LAYLA"

    ''' <summary>
    ''' These are New instances created when the module is initialised; fBase is a separate object
    ''' from the My.Forms.frmBase default instance that RangeError, EntryCollection and SetEdit
    ''' address.
    ''' </summary>
    Public fBase As New frmBase
    Public fMain As New frmMain
    Public fChord As New frmChord
    Public fMessage As New frmMessage
    Public fIndicator As New frmIndicator
    Public fPanel As New frmPanel
    Public fControl As New frmControl
    Public fIO As New frmIO
    Public fPrint As New frmPrintPreview

    'Parent
    Public Score As ScorePreset
    ''' <summary>
    ''' The presets are structures, so assigning one to a local variable copies it; changes have to
    ''' be written to these module fields to be seen by the helpers, which read Score directly for
    ''' AreaCount, Bars, ranges, tonality and mode.
    ''' </summary>
    Public ScorePlus As ScorePresetPlus
    Public User As UserPreset
    Public UserPlus As UserPresetPlus

    'Collection
    Public Note As New Notes2
    Public Tie As New Ties
    Public cSharpFlat As New SharpFlat
    Public cChord As New Chord
    Public cCorrect As New Correct
    ''' <summary>
    ''' Declared without New, so it stays Nothing until assigned elsewhere; every note query in this
    ''' module (voice, pitch, position, area, bar, duration, location) goes through it, so none of
    ''' them can run before that assignment.
    ''' </summary>
    Public cNote As clsNotes

    'Array
    Public ArrayPitch(0, 0) As Short
    ''' <summary>
    ''' Declared with a single element; the BuildTonality overload with IsDefault False writes
    ''' indexes 0 to 59 and GetPosition scans 0 to 59, so it has to be ReDim'd to at least 60
    ''' entries before those run.
    ''' </summary>
    Public ArrayTonality(0) As Short
    ''' <summary>
    ''' Indexes 0 to 60; BuildTonality fills 0 to 59 with the unaltered scale of a key, which
    ''' GetPitchNumber reads when IsDefault is True and GetPosition(pitch) uses to decide which
    ''' neighbouring position an off-scale pitch takes.
    ''' </summary>
    Public ArrayDefaultTonality(60) As Short
    ''' <summary>
    ''' Filled by BuildTonality(Key) and by BuildTonality(Key, False); the chord-aware GetPosition
    ''' reads it to find the scale step at or above a pitch before aligning it to the chord tone.
    ''' </summary>
    Public ArrayModTonality(60) As Short
    Public ArrayVirticalLine(0, 0) As Single
    Public ArrayChordSeqence(662, 662) As Boolean
    Public ArrayLabelPos(0, 1) As Single

    Public BoxTonality(14, 1) As Short

    Public Const Education As Boolean = False

    Public flagScore As Bitmap
    ''' <summary>
    ''' flagGraphics draws into the off-screen bitmap; SubLine by note index writes its ledger lines
    ''' only through it, while SubLine by coordinates uses it only for erasing.
    ''' </summary>
    Public flagGraphics As Graphics
    Public PicGraphics As Graphics
    Public InitialScore As Bitmap

    Public StaticCount As Short
    Public MaxNotesIndex As Integer
    Public MaxTieIndex As Integer
    Public MaxSharpFlatIndex As Integer
    Public MaxChordBoxIndex As Integer
    Public MaxChordLabelIndex As Integer
    Public MaxCorrectIndex As Integer
    ''' <summary>
    ''' One Collection of note indexes per area; every area query walks colAreaNotesIndex(Area) and
    ''' converts each item with CInt before reading the note through cNote, so the array must cover
    ''' every area number that callers pass.
    ''' </summary>
    Public colAreaNotesIndex() As Collection

    ''' <summary>
    ''' The note being edited: the Be checks in CurrentArea skip it, and UpSideDown compares every
    ''' note in the area against it.
    ''' </summary>
    Public CurNoteIndex As Integer
    Public CurArea As Integer
    ''' <summary>
    ''' Number of staff rows; GetSteps and NotesAreaY(Y) scan only rows 1 to StepCount, so a Y below
    ''' the last row gets row 0 from GetSteps.
    ''' </summary>
    Public StepCount As Short
    Public UnDoPosition As Short
    Public UnDoPitchNumber As Short
    Public CurInsertArea As Integer
    Public StartPlayArea As Integer
    ''' <summary>
    ''' Within this module it is changed only by SetEdit, which keeps it in step with the asterisk
    ''' at the end of frmBase's title; SaveCheck reads it to decide whether to ask the user.
    ''' </summary>
    Public IsEdit As Boolean
    Public AppStarted As Boolean
    Public IsLicense As Boolean
    Public InitialEdit As Boolean
    Public Const NoEntryDays As Short = 3
    Public DocFolderPath As String
    Public Lang As String
    Public AppTitle As String
    Public EntryValue As Short
    Public LightEntryValue As Short
    Public BarWidth() As Single
    Public ScoreBrush As Brush = Brushes.White

    Public Const FreeMode As Short = 0

    'Structures
    Public cLabelPropaty As ChordLabelPropaty

    ''' <summary>
    ''' BadPosition casts the item stored under a note index to clsNotes to read that note's
    ''' position.
    ''' </summary>
    Public colNotes As New Collection
    ''' <summary>
    ''' Labels whose Tag holds an area number; NotesAreaY(Area, Position) takes an area's row from
    ''' the Top of the first label with that tag.
    ''' </summary>
    Public collblPos As New Collection
    Public colTies As New Collection
    Public colChordBox As New Collection
    ''' <summary>
    ''' Indexed by area number and cast to ChordLabel; GetSpaceArea reads EnabledChordBox and
    ''' Combine_Note reads HalfCadence from it.
    ''' </summary>
    Public colChordLabel As New Collection
    Public colChordLabelTemp As New Collection
    Public colKeyBox As New Collection
    Public colKeyLabel As New Collection
    Public colSharpFlat As New Collection
    ''' <summary>
    ''' Maps each chord-box item number, as a string key, to its chord index; Change_ChordBox clears
    ''' it when called with Index 0 and adds one entry for each later item.
    ''' </summary>
    Public colBoxItem As New Collection
    Public colMessageLabel As New Collection
    Public colCorrect As New Collection
    Public colHalfCadence As New Collection
    Public colIOPanel As New Collection

    Public IsfPanel As Boolean = False

    ''' <summary>
    ''' EntryCollection rebuilds this with a fixed number of slots for the running product, each
    ''' holding a license string or an empty string, so a slot's position identifies its product
    ''' code.
    ''' </summary>
    Public colLiEntry As New Collection
    Public colLocalEntry As New Collection

    Public clrlblPos As Color = Color.LightGreen
    Public clrlblPosInit As Color = Color.LemonChiffon
    Public clrlblUbPos As Color = Color.Coral

    'Color
    Public nColorTemp As Brush = Brushes.CadetBlue
    Public nColorCurrent As Brush = Brushes.Blue
    Public clrChordDefault As Color = Color.AliceBlue
    Public clrChordCaution As Color = Color.Bisque
    Public clrIndicatorDefault As Color = Color.DimGray
    Public clrIndicatorActive As Color = Color.MediumBlue
    Public clrChordDisable As Color = Color.Gainsboro
    Public clrCurInsert As Color = Color.BlueViolet
    Public clrPlayStart As Color = Color.BlueViolet
    Public clrHalfCadence As Color = Color.CornflowerBlue

    Public clrScore As Brush = Brushes.White
    Public clrChord As Brush = Brushes.Ivory

    'Score data
    ' New file create value
    Public Const FileNameDefault As String = "DTH File "

    ' Note
    Public NoteWidth As Single = 40
    Public NoteHeight As Single = 68

    ' Note position
    Public NotesPositionY() As Single
    ''' <summary>
    ''' Indexed by row, bar within the row, and slot within the bar; NearArea and NotesArea compare
    ''' a mouse X with these slot centres.
    ''' </summary>
    Public NotesPositionX(0, 0, 0) As Single
    ''' <summary>
    ''' Slot-centre X by area number; NotesAreaX returns it and SubLine centres ledger lines on it.
    ''' </summary>
    Public NotesPositionXA() As Single

    ' NoteArrange Changed (Arrangement changes with the number of notes)
    Public Const MaxNoteForStep As Short = 36

    Public BarsForArea() As Integer
    ''' <summary>
    ''' Bars on each row; NearArea and NotesArea use it both to search the clicked row and to count
    ''' the slots on the rows before it.
    ''' </summary>
    Public BarsForStep() As Short
    Public StepFirstArea() As Integer

    'Document Setting
    Public Const IntStepWidth As Single = 850
    Public Const LeftMargin As Short = 20
    Public Const TopMargin As Short = 100
    Public Const TitleWidth As Short = 300
    ''' <summary>
    ''' Distance between staff lines; one staff position is half of it, 4 px, the unit that
    ''' GetPosition, PositionY and NotesAreaY(Y) work in.
    ''' </summary>
    Public Const LineInterval As Single = 8
    ''' <summary>
    ''' Seven line intervals, 56 px, which equals the gap GetScoreY leaves between the upper staff's
    ''' bottom line (132) and the lower staff's top line (188).
    ''' </summary>
    Public Const ClefInterval As Single = 7 * LineInterval
    ''' <summary>
    ''' GetScoreY's row pitch of 271.2 px is the 120 px from the upper staff's top line to the lower
    ''' staff's bottom line plus this gap, and GetSteps places each row boundary half of it, 75.6
    ''' px, below the lower staff.
    ''' </summary>
    Public Const ScoreInterval As Single = 151.2F
    Public Const ClefWidth As Single = 30
    ''' <summary>
    ''' The \ operator converts its operands to whole numbers before dividing, so this is 30 \ 4 =
    ''' 7, not 7.5.
    ''' </summary>
    Public Const HalfWidth As Single = ClefWidth \ 4
    Public Const TimeSigWidth As Single = 20
    Public StepWidth As Single

    ''' <summary>
    ''' Highest and lowest allowed staff positions; NotesArea rejects a Y more than one position
    ''' beyond them, and SubLine and NotesAreaY(Y) erase or snap within them.
    ''' </summary>
    Public MaxPosition As Short
    Public MinPosition As Short

    'Font
    Public Const mfont As String = "mfont3"
    Public Const subFont As String = "mfont31"

    ''' <summary>
    ''' The lowest upper-staff position, which PositionY, GetPitchNumber and BadPosition test, and
    ''' the highest lower-staff position BadPosition checks.
    ''' </summary>
    Public Const AltPosition As Short = 35
    ''' <summary>
    ''' BadPosition treats positions up to this value as the lower staff; PositionY puts lower
    ''' position 28 at 153 px in row 1, the same Y as upper position 36, and GetPosition(Y) reads
    ''' that Y as 36.
    ''' </summary>
    Public Const TnrPosition As Short = 28

    Public Const lblPosSize As Short = 8
    Public Const lblSubPosSize As Short = 6

    Public Const ChordWidth As Short = 32

    Public Const HalfAdjustX As Short = 9
    Public Const HalfAdjustY As Short = 2

    Public Const ScoreY_Adjust As Single = 1

    Public mClickIndex As Integer

    Private GetP As GetPoint

    Public Const MinorIndex As Short = 23
    Public Const MaxChordCount As Short = 44

    Public ExeName As String

    Public NotesCount As Integer

    'Workbook URL available to provide better information
    Public Const url_D As String = "http://www.product.example"
    Public Const url_H As String = "http://www.vendor.example/wasei"
    Public BuyUrl As String

    ' ID & password
    Public wID As String
    Public wPassword As String

    'Server folder
    Public ftpFol As String = "ftp://www.vendor.example"
    Public htpFol As String = "http://www.vendor.example"
    Public LangFolder() As String = {"/en", ""}

    Public lblPos As Label

    ' Note name (with accidental direction)
    Public Function GetNoteString(ByVal NoteNumber As Short, ByVal Area As Integer, ByVal UpDown As Short, ByVal Half As String) As String
        ' Returns three spellings of the pitch class side by side in columns: a German-style name,
        ' a letter name with sharp or flat, and a half-width katakana syllable name. Mod keeps the
        ' sign of NoteNumber, so a negative number falls to Case Else and gives an empty string.
        ' Example: NoteNumber 61 with UpDown 1 gives 61 Mod 12 = 1 and the Cis / C# entry; with
        ' UpDown 0 it gives Des / Db.
        Dim Note12 As Short = NoteNumber Mod 12
        Dim NoteName As String
        Dim IsNatural As Boolean

        ' Only the exact value "n" selects the plain name for the seven white-key classes; any
        ' other Half gives their enharmonic spelling instead, so class 0 becomes Deses when
        ' spelling down and His when spelling up. The five black-key classes ignore Half.
        If Half = "n" Then IsNatural = True
        NoteName = ""

        ' An UpDown of zero spells downward like negative values; only a positive UpDown selects
        ' the sharp spellings.
        If UpDown <= 0 Then
            Select Case Note12
                Case 0
                    If IsNatural Then NoteName = "C    C    ﾄﾞ    " Else NoteName = "DesesC    ﾄﾞ    "
                Case 1
                    NoteName = "Des  Db   ﾚb   "
                Case 2
                    If IsNatural Then NoteName = "D    D    ﾚ    " Else NoteName = "Eses D    ﾚ    "
                Case 3
                    NoteName = "Es   Eb   ﾐb   "
                Case 4
                    If IsNatural Then NoteName = "E    E    ﾐ    " Else NoteName = "Fes  E    ﾌｧb  "
                Case 5
                    If IsNatural Then NoteName = "F    F    ﾌｧ   " Else NoteName = "GesesF    ﾌｧ   "
                Case 6
                    NoteName = "Ges  Gb   ｿb   "
                Case 7
                    If IsNatural Then NoteName = "G    G    ｿ    " Else NoteName = "Ases G    ｿ    "
                Case 8
                    NoteName = "As   Ab   ﾗb   "
                Case 9
                    If IsNatural Then NoteName = "A    A    ﾗ    " Else NoteName = "Bes  A    ﾗ    "
                Case 10
                    NoteName = "B    Bb   ｼb   "
                Case 11
                    If IsNatural Then NoteName = "H    B    ｼ    " Else NoteName = "Ces  B    ｼ    "
                Case Else
                    NoteName = ""
            End Select
        ElseIf UpDown > 0 Then
            Select Case Note12
                Case 0
                    If IsNatural Then NoteName = "C    C    ﾄﾞ    " Else NoteName = "His  C    ｼ#   "
                Case 1
                    NoteName = "Cis  C#   ﾄﾞ#   "
                Case 2
                    If IsNatural Then NoteName = "D    D    ﾚ    " Else NoteName = "CisisD    ﾚ    "
                Case 3
                    NoteName = "Dis  D#   ﾚ#   "
                Case 4
                    If IsNatural Then NoteName = "E    E    ﾐ    " Else NoteName = "DisisE    ﾐ    "
                Case 5
                    If IsNatural Then NoteName = "F    F   ﾌｧ   " Else NoteName = "Eis  F   ﾌｧ   "
                Case 6
                    NoteName = "Fis  F#   ﾌｧ#  "
                Case 7
                    If IsNatural Then NoteName = "G    G    ｿ    " Else NoteName = "FisisG    ｿ    "
                Case 8
                    NoteName = "Gis  G#   ｿ#   "
                Case 9
                    If IsNatural Then NoteName = "A    A    ﾗ    " Else NoteName = "GisisA    ﾗ    "
                Case 10
                    NoteName = "Ais  A#   ﾗ#   "
                Case 11
                    If IsNatural Then NoteName = "H    B    ｼ    " Else NoteName = "AisisB    ｼ    "
                Case Else
                    NoteName = ""
            End Select
        End If

        Return NoteName
    End Function

    ' Note name (by key)
    Public Function GetNoteString(ByVal NoteNumber As Short, ByVal Area As Integer) As String
        ' Spells the pitch class by key instead of by direction: negative keys use flat names,
        ' zero and positive keys use sharp names. Key -6 or lower spells classes 4 and 11 as Fes
        ' and Cb, key 6 or more spells class 5 as Eis, and key 7 or more spells class 0 as His.
        ' Example: NoteNumber 64 with key -6 gives 64 Mod 12 = 4 and therefore Fes.
        Dim Note12 As Short
        Dim NoteName As String
        Dim Key As Short

        ' A negative Area is read as a key offset by 30, so Area -30 gives key 0 and -36 gives key
        ' -6; any zero or positive Area uses the first area's key, Score.Tonality(0), not the
        ' tonality of that area.
        If Area < 0 Then Key = Area + 30 Else Key = Score.Tonality(0)
        Note12 = NoteNumber Mod 12
        NoteName = ""

        If Key < 0 Then
            Select Case Note12
                Case 0
                    NoteName = "C    C    ﾄﾞ    "
                Case 1
                    NoteName = "Des  Db   ﾚb   "
                Case 2
                    NoteName = "D    D    ﾚ    "
                Case 3
                    NoteName = "Es   Eb   ﾐb   "
                Case 4
                    If Key <= -6 Then NoteName = "Fes   Fb   ﾌｧb  " Else NoteName = "E    E    ﾐ    "
                Case 5
                    NoteName = "F    F    ﾌｧ   "
                Case 6
                    NoteName = "Ges  Gb   ｿb   "
                Case 7
                    NoteName = "G    G    ｿ    "
                Case 8
                    NoteName = "As   Ab   ﾗb   "
                Case 9
                    NoteName = "A    A    ﾗ    "
                Case 10
                    NoteName = "B    Bb   ｼb   "
                Case 11
                    If Key <= -6 Then NoteName = "Cb   Cb   ﾄﾞb   " Else NoteName = "H    B    ｼ    "
                Case Else
                    NoteName = ""
            End Select
        ElseIf Key >= 0 Then
            Select Case Note12
                Case 0
                    If Key > 6 Then NoteName = "His   B#   ｼ#   " Else NoteName = "C    C    ﾄﾞ    "
                Case 1
                    NoteName = "Cis  C#   ﾄﾞ#   "
                Case 2
                    NoteName = "D    D    ﾚ    "
                Case 3
                    NoteName = "Dis  D#   ﾚ#   "
                Case 4
                    NoteName = "E    E    ﾐ    "
                Case 5
                    If Key > 5 Then NoteName = "Eis   E#   ﾐ#   " Else NoteName = "F    F    ﾌｧ   "
                Case 6
                    NoteName = "Fis  F#   ﾌｧ#  "
                Case 7
                    NoteName = "G    G    ｿ    "
                Case 8
                    NoteName = "Gis  G#   ｿ#   "
                Case 9
                    NoteName = "A    A    ﾗ    "
                Case 10
                    NoteName = "Ais   A#   ﾗ#   "
                Case 11
                    NoteName = "H    B    ｼ    "
                Case Else
                    NoteName = ""
            End Select
        End If

        Return NoteName
    End Function

    ' Note name to number
    Public Function StringToNumber(ByVal ChordString As String) As Short
        ' Maps a letter name with an optional # or b to its pitch class 0 to 11; any string not
        ' listed, such as Cb or E#, leaves Number at its default 0, which is the same result as C.
        Dim Number As Short

        Select Case ChordString
            Case "C"
                Number = 0
            Case "C#"
                Number = 1
            Case "D"
                Number = 2
            Case "D#"
                Number = 3
            Case "E"
                Number = 4
            Case "F"
                Number = 5
            Case "F#"
                Number = 6
            Case "G"
                Number = 7
            Case "G#"
                Number = 8
            Case "A"
                Number = 9
            Case "A#"
                Number = 10
            Case "B"
                Number = 11
            Case "Db"
                Number = 1
            Case "Eb"
                Number = 3
            Case "Gb"
                Number = 6
            Case "Ab"
                Number = 8
            Case "Bb"
                Number = 10
        End Select

        Return Number
    End Function

    ' Search an area without a note of the voice
    Public Function GetSpaceArea(ByVal Voice As Short, ByVal isFoward As Boolean) As Integer
        ' Looks for an area where the voice has no pitched note. Forward, it scans areas 1 to
        ' AreaCount, considers only areas holding at least one note, and stops at the first such
        ' area whose chord box is enabled, returning the area number before it. Backward, it scans
        ' down from AreaCount, counts enabled chord boxes, and stops at the last area where the
        ' voice is pitched, returning that area, or 0 if there is none.
        Dim SpaceCount As Integer
        Dim LastArea As Integer
        ' CInt(True) is -1 and CInt(False) is 0, so EndArea is AreaCount + 1 going forward and 0
        ' going backward, and the starting Area below is 1 going forward and AreaCount going
        ' backward.
        Dim EndArea As Integer = (Score.AreaCount + 1) * (CInt(isFoward) * -1)
        Dim Area As Integer = Score.AreaCount * (CInt(isFoward) + 1) - CInt(isFoward)
        Dim i As Integer
        Dim NoteIndex As Integer

        If isFoward Then
            Do While Area <> EndArea
                ' Going forward, an area without any note is skipped here, so it never counts as a
                ' space even when its chord box is enabled.
                If colAreaNotesIndex(Area).Count > 0 Then
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If cNote.Voice(NoteIndex) = Voice And cNote.PitchNumber(NoteIndex) > 0 Then
                            LastArea = Area
                            Exit For
                        End If
                    Next i
                    ' LastArea equals Area only when the loop above found the voice here, so
                    ' LastArea < Area means this area holds notes but none pitched for the voice.
                    ' Example: voice pitched in areas 1 and 2, and area 3 holding only other
                    ' voices with an enabled chord box: the result is 3 - 1 = 2.
                    If LastArea < Area Then
                        If CType(colChordLabel(Area), ChordLabel).EnabledChordBox Then
                            SpaceCount += 1
                            Area -= 1
                            Exit Do
                        End If
                        LastArea = Area
                    End If
                End If
                ' The step is -(CInt(isFoward) * 2 + 1), which is +1 going forward and -1 going
                ' backward.
                Area -= CInt(isFoward) * 2 + 1
            Loop
        Else
            ' Going backward, every area is tested, empty ones included, and each enabled chord
            ' box passed before the voice's last pitched note adds to SpaceCount. Example:
            ' AreaCount 5, voice pitched in area 3 but not in 4 or 5, both enabled: SpaceCount is
            ' 2 and the result is 3.
            Do While Area <> EndArea
                If colAreaNotesIndex(Area).Count > 0 Then
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If cNote.Voice(NoteIndex) = Voice And cNote.PitchNumber(NoteIndex) > 0 Then
                            Exit Do
                        End If
                    Next i
                End If
                If CType(colChordLabel(Area), ChordLabel).EnabledChordBox Then SpaceCount += 1
                Area -= CInt(isFoward) * 2 + 1
            Loop
        End If

        ' A zero SpaceCount turns any stopping point into -1, so a voice that is already pitched
        ' in the last area gives -1 when searching backward.
        If SpaceCount = 0 Then Area = -1
        Return Area
    End Function

    ' Previous note index of the voice
    Public Function GetPreVoiceIndex(ByVal Voice As Short, ByVal Area As Integer) As Integer
        ' Walks areas from Area - 1 down to 1 and returns the first note in the nearest earlier
        ' area that has this voice and a pitch above 0, so rests are passed over. Returns 0 when
        ' Area is 1 or less or no such note exists.
        Dim Result As Integer
        Dim PreArea As Integer = Area - 1
        Dim i As Integer
        Dim NoteIndex As Integer

        Do While PreArea > 0
            For i = 1 To colAreaNotesIndex(PreArea).Count
                NoteIndex = CInt(colAreaNotesIndex(PreArea)(i))
                If cNote.Voice(NoteIndex) = Voice And cNote.PitchNumber(NoteIndex) > 0 Then
                    Result = NoteIndex
                    Exit Do
                End If
            Next i
            PreArea -= 1
        Loop

        Return Result
    End Function

    Public Function GetStepFirstArea(ByVal Steps As Integer) As Integer
        Dim Result As Integer
        Dim AreaBars As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        For i = 1 To Score.AreaCount
            AreaBars = BarsForArea(i)
        Next i

        For j = 1 To BarsForStep.Length
            For k = 1 To BarsForArea.Length
            Next k
        Next j

        Return Result
    End Function

    ''' <summary>
    ''' Derives the area from the note's stored location by running it through NotesArea, so the
    ''' result is 0 when that location no longer lies on a slot or within the allowed positions.
    ''' </summary>
    Public Function GetAreaNumber(ByVal Index As Integer) As Short
        Dim X As Single = cNote.LocationX(Index)
        Dim Y As Single = cNote.LocationY(Index)
        Return CShort(NotesArea(X, Y))
    End Function

    ''' <summary>
    ''' Upper-staff positions (35 and up) are shifted down by 18 so both staves index the same
    ''' table: position 41, the upper staff's bottom line, and lower position 23 both read entry 23,
    ''' which is 64 for key 0, while position 11 reads 43. IsDefault picks the unaltered scale table
    ''' instead of the current one; positions 29 to 34 are used unshifted.
    ''' </summary>
    Public Function GetPitchNumber(ByVal Position As Short, ByVal IsDefault As Boolean, ByVal Area As Integer) As Short
        If IsDefault Then
            If Position >= AltPosition Then
                Return ArrayDefaultTonality(Position - 18)
            Else
                Return ArrayDefaultTonality(Position)
            End If
        Else
            If Position >= AltPosition Then
                Return ArrayTonality(Position - 18)
            Else
                Return ArrayTonality(Position)
            End If
        End If
    End Function

    ' Position from Y
    Public Function GetPosition(ByVal Y As Single) As Short
        ' Inverse of PositionY: each 4 px is one position, counted upward from 41 at the upper
        ' staff's bottom line or from 11 at the lower staff's bottom line. Example, row 1: Y 117
        ' gives (133 - 117) \ 4 + 41 = 45, and Y 205 gives (221 - 205) \ 4 + 11 = 15. The \
        ' operator rounds both operands to whole numbers and then truncates toward zero.
        Dim Steps As Integer = GetSteps(Y)

        ' The split lies 20 px below the upper staff's bottom line: in row 1, Y 153 still reads as
        ' upper position 36, and Y 154 reads as lower position (221 - 154) \ 4 + 11 = 27.
        If Y > GetScoreY(2, CShort(Steps)) + 20.0 Then
            Return (GetScoreY(4, CShort(Steps)) - Y) \ 4 + 11
        Else
            Return (GetScoreY(2, CShort(Steps)) - Y) \ 4 + 41
        End If
    End Function

    ' Position from pitch
    Public Function GetPosition(ByVal PitchNumber As Short, ByVal Voice As Short, ByVal Area As Integer) As Short
        ' Finds a pitch's position in the current key table. An exact match gives its index;
        ' otherwise the first higher entry i is taken, and the result stays at i if the unaltered
        ' entry there is still at or above the pitch, else it drops to i - 1. Voices 1 and 2 get
        ' lower-staff indexes and voices 3 and 4 add 18; a pitch above every entry returns 0.
        Dim Result As Short
        Dim IsMinor As Boolean = Score.IsMinor(Area)
        Dim i As Integer
        Dim j As Integer

        ' A voice 1 or 2 pitch above RangeTnrH, or a voice 3 or 4 pitch below RangeAltL, skips
        ' both loops and returns 0.
        If PitchNumber <= Score.RangeTnrH And Voice <= 2 Then
            For i = 0 To 59
                If ArrayTonality(i) = PitchNumber Then
                    Result = i
                    Exit For
                End If
                ' Example with key 0 in both tables: entries 21 and 22 are 60 and 62, so pitch 61
                ' stops at i = 22, and because the default entry 62 is at or above 61 the result
                ' is 22.
                If ArrayTonality(i) > PitchNumber Then
                    If ArrayDefaultTonality(i) >= PitchNumber Then Result = i Else Result = i - 1
                    Exit For
                End If
            Next i
        ElseIf PitchNumber >= Score.RangeAltL And Voice >= 3 Then
            For j = 0 To 59
                If ArrayTonality(j) = PitchNumber Then
                    Result = j + 18
                    Exit For
                End If
                If ArrayTonality(j) > PitchNumber Then
                    If ArrayDefaultTonality(j) >= PitchNumber Then Result = j + 18 Else Result = j + 17
                    Exit For
                End If
            Next j
        End If

        Return Result
    End Function

    ' Position from pitch and chord
    Public Function GetPosition(ByVal PitchNumber As Short, ByVal Voice As Short, ByVal Tonality As Short, ByVal IsMinor As Boolean, ByVal ChordIndex As Integer) As String
        ' Places a pitch on the staff spelled as a tone of the given chord and returns it as text:
        ' the accidental offset plus 2, followed by the position number. The pitch is reduced to
        ' semitones above the tonic, the matching chord tone gives its degree, that degree becomes
        ' a letter index 0 to 6, and the nearest scale step is moved onto that letter. Returns an
        ' empty string when the pitch is out of range for its voice group.
        Dim Accidental As Short
        Dim Degree As Short
        Dim ChordData As Chord = cChord.GetChord(CStr(ChordIndex))
        ' Tonality * 7 is the tonic's semitone offset from class 0, and minor subtracts 3 because
        ' CInt(True) is -1: Tonality 1 major gives 7, and Tonality 0 minor gives -3. The + 60
        ' below keeps the Mod argument positive for every key from -7 to 7.
        Dim KeyShift As Short = Tonality * 7 + CInt(IsMinor) * 3
        Dim ChordDegree As Short
        Dim RootPosition As Short
        Dim BasePosition As Integer
        Dim i As Integer
        Dim j As Integer

        ' Searches chord tones 0 to 8 for the one whose class equals the pitch's class above the
        ' tonic; when none matches, RootPosition stays 0.
        For i = 0 To 8
            If ChordData(CShort(i)) = (PitchNumber + 60 - KeyShift) Mod 12 Then
                RootPosition = CShort(ChordData.Position(CShort(i)))
                Exit For
            End If
        Next i

        ' 4 * (7 + Tonality) Mod 7 is the tonic's letter index (0 for key 0, 4 for key 1, 1 for
        ' key 2), minor adds 4 * 3 = 12, which is five letters up, and RootPosition - 1 moves up
        ' from the tonic; key 0 major with RootPosition 1 gives (0 + 28) Mod 7 = 0.
        ChordDegree = (RootPosition - 1 + 4 * (7 + Tonality - CInt(IsMinor) * 3)) Mod 7

        ' j Mod 7 is the letter index of entry j because every key table starts with a C-class
        ' entry at index 0. When the letter found is more than one step from the chord letter, the
        ' letter below j is used and the chord letter is recomputed one degree lower; both
        ' branches then shift j by the difference between the two letters.
        For j = 0 To 59
            If ArrayModTonality(j) = PitchNumber Then
                Degree = j Mod 7
                If Math.Abs(Degree - ChordDegree) > 1 Then
                    Degree = (j - 1) Mod 7
                    ChordDegree = (RootPosition - 2 + 4 * (7 + Tonality - CInt(IsMinor) * 3)) Mod 7
                End If
                BasePosition = j + ChordDegree - Degree
                Exit For
            End If
            If ArrayModTonality(j) > PitchNumber Then
                Degree = j Mod 7
                If Math.Abs(Degree - ChordDegree) > 1 Then
                    Degree = (j - 1) Mod 7
                    ChordDegree = (RootPosition - 2 + 4 * (7 + Tonality - CInt(IsMinor) * 3)) Mod 7
                End If
                BasePosition = j + ChordDegree - Degree
                Exit For
            End If
        Next j

        ' Worked example, key 0 major in all tables, pitch 61, matching chord tone at RootPosition
        ' 1: the first entry at or above 61 is j = 22 (62), whose letter 1 is one step from chord
        ' letter 0, so BasePosition = 22 + 0 - 1 = 21 and Accidental = 61 - 60 = 1, and a voice 1
        ' or 2 within RangeTnrH gets "321".
        Accidental = PitchNumber - ArrayTonality(BasePosition)

        ' Adding 2 turns offsets -2 to 2 into the single digits 0 to 4 ahead of the position;
        ' offsets below -2 put a minus sign at the start of the string.
        If PitchNumber <= Score.RangeTnrH And Voice <= 2 Then
            Return CStr(Accidental + 2) & CStr(BasePosition)
        ElseIf PitchNumber >= Score.RangeAltL And Voice >= 3 Then
            Return CStr(Accidental + 2) & CStr(BasePosition + 18)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Converts a position to Y on a row at 4 px per position: upper positions (35 and up) count
    ''' from 41 at the upper staff's bottom line, and lower ones from 11 at the lower staff's bottom
    ''' line. So the staff lines are the odd positions 41 to 49 and 11 to 19; in row 1, position 45
    ''' gives 133 - 16 = 117 and position 49 gives 101, the upper staff's top line.
    ''' </summary>
    Public Function PositionY(ByVal Position As Short, ByVal Steps As Integer) As Single
        If Position >= AltPosition Then
            Return GetScoreY(2, CShort(Steps)) - 4.0F * (Position - 41)
        Else
            Return GetScoreY(4, CShort(Steps)) - 4.0F * (Position - 11)
        End If
    End Function

    ''' <summary>
    ''' Y of one of four staff lines on a row, with each row 271.2 px below the previous one and
    ''' everything shifted down 1 px: 1 is the upper staff's top line, 2 its bottom, 3 the lower
    ''' staff's top and 4 its bottom, matching the GetPoint enum. Example: row 2, point 3 gives 188
    ''' + 271.2 + 1 = 460.2; any other point returns 0.
    ''' </summary>
    Public Function GetScoreY(ByVal GetPoint As Short, ByVal StepCount As Short) As Single
        Dim Result As Single

        Select Case GetPoint
            Case 1
                Result = 100.0F + (StepCount - 1) * 271.2F + 1.0F
            Case 2
                Result = 132.0F + (StepCount - 1) * 271.2F + 1.0F
            Case 3
                Result = 188.0F + (StepCount - 1) * 271.2F + 1.0F
            Case 4
                Result = 220.0F + (StepCount - 1) * 271.2F + 1.0F
        End Select

        Return Result
    End Function

    ''' <summary>
    ''' Returns the first row whose boundary, 100 + 271.2 * i - 75.6, lies below Y, which splits the
    ''' gap between neighbouring rows evenly; row 1 ends at 295.6. A Y past the last row, or a
    ''' StepCount of 0, gives 0.
    ''' </summary>
    Public Function GetSteps(ByVal Y As Single) As Short
        Dim Result As Short
        Dim i As Integer

        For i = 1 To StepCount
            If Y < 100.0F + 271.2F * i - 75.6F Then
                Result = i
                Exit For
            End If
        Next i

        Return Result
    End Function

    '1.Near Area
    Public Function NearArea(ByVal X As Single, ByVal Y As Single) As Integer
        ' Finds the bar under the point and returns the running number of its first slot, counting
        ' TimeSignature_Upper * Resolution slots per bar across all earlier bars and rows. A bar
        ' is hit when X lies between its first slot centre minus NoteWidth / 2 and its last slot
        ' centre plus NoteWidth / 2. Returns 0 when there are no bars or nothing is hit.
        Dim pNote As Short
        Dim Index As Short
        Dim Result As Integer
        Dim pBar As Short
        Dim cBar As Short
        Dim pStep As Short
        Dim iSteps As Short = Score.TimeSignature_Upper * Score.Resolution
        Dim Steps As Short

        If Score.Bars > 0 Then
            Steps = GetSteps(Y)

            'pBar : bar number pNote : note number
            For pBar = 1 To BarsForStep(Steps)
                If NotesPositionX(Steps, pBar, 1) - NoteWidth / 2 < X And _
                    NotesPositionX(Steps, pBar, iSteps) + NoteWidth / 2 > X Then
                    pNote = pBar
                End If
                If pNote > 0 Then Exit For
            Next pBar

            ' Example: 8 slots per bar and 3 bars on row 1, click in bar 2 of row 2: the count
            ' passes 24 slots on row 1 and 8 in bar 1, then stops on the first slot of bar 2,
            ' giving 33. Index is a Short, which limits the count to 32767.
            For pBar = 1 To Steps
                For cBar = 1 To BarsForStep(pBar)
                    For pStep = 1 To iSteps
                        Index += 1
                        If pBar = Steps And cBar = pNote Then
                            Result = Index
                            Exit For
                        End If
                    Next pStep
                    If Result > 0 Then Exit For
                Next cBar
                If Result > 0 Then Exit For
            Next pBar
        End If

        Return Result
    End Function

    '2. Notes Area
    Public Function NotesArea(ByVal X As Single, ByVal Y As Single) As Integer
        ' Same running count as NearArea but down to the slot: it finds the slot whose centre is
        ' within NoteWidth / 2 of X and returns that slot's number, which callers such as
        ' GetAreaNumber use as the area number. A Y beyond the lines of MaxPosition + 1 or
        ' MinPosition - 1 on that row gives 0.
        Dim pNote As Short
        Dim Index As Short
        Dim Result As Integer
        Dim pTop As Short
        Dim pBar As Short
        Dim pNotes As Short
        Dim cStep As Short
        Dim iSteps As Short = Score.TimeSignature_Upper * Score.Resolution
        Dim Steps As Short

        If Score.Bars > 0 Then
            Steps = GetSteps(Y)

            'pBar : bar number pNote : note number pNotes : note number position
            For pBar = 1 To BarsForStep(Steps)
                For pNotes = 1 To iSteps
                    If NotesPositionX(Steps, pBar, pNotes) - NoteWidth / 2 < X And _
                    NotesPositionX(Steps, pBar, pNotes) + NoteWidth / 2 > X Then
                        pNote = pBar
                        pTop = pNotes
                        Exit For
                    End If
                Next pNotes
                If pNote > 0 Then Exit For
            Next pBar

            ' Example: 8 slots per bar and 3 bars on row 1, click on slot 5 of bar 2 in row 2,
            ' gives 24 + 8 + 5 = 37.
            For cStep = 1 To Steps
                For pBar = 1 To BarsForStep(cStep)
                    For pNotes = 1 To iSteps
                        Index += 1
                        If cStep = Steps And pBar = pNote And pNotes = pTop Then
                            Result = Index
                            Exit For
                        End If
                    Next pNotes
                    If Result > 0 Then Exit For
                Next pBar
                If Result > 0 Then Exit For
            Next cStep

            ' A smaller Y is higher on screen, so a Y above the line of MaxPosition + 1 or below
            ' that of MinPosition - 1 lies outside the note range and the slot found is discarded.
            If PositionY(CShort(MaxPosition + 1), Steps) > Y Or PositionY(CShort(MinPosition - 1), Steps) < Y Then
                Result = 0
            End If
        End If

        Return Result
    End Function

    '3.X Area
    Public Function NotesAreaX(ByVal AreaNumber As Integer) As Single
        ' Returns the slot centre for a positive area; for 0 or a negative area the function keeps
        ' its default value of 0.
        If AreaNumber > 0 Then NotesAreaX = NotesPositionXA(AreaNumber)
    End Function

    '4. Y Area
    Public Function NotesAreaY(ByVal Area As Integer, ByVal Position As Integer) As Single
        ' Finds an area's row from its position label, whose Tag holds the area number, taking the
        ' label's Top plus 64 as a Y inside that row, and returns PositionY on that row. When no
        ' label carries the tag the result stays 0, which GetSteps reads as row 1 whenever
        ' StepCount is at least 1. The local lblPos hides the module field of the same name.
        Dim lblPos As Label
        Dim Y As Integer

        For Each lblPos In collblPos
            If lblPos.Tag = Area Then
                Y = CInt(lblPos.Top + 64.0F)
                NotesAreaY = PositionY(CShort(Position), GetSteps(Y))
                Exit For
            End If
        Next lblPos
    End Function

    '4. Y Area
    Public Function NotesAreaY(ByVal Y As Single) As Single
        ' Snaps a Y to the nearest position line of its row. The row is the first whose lowest
        ' allowed position lies no more than 5 px above Y; from that line it steps up 4 px at a
        ' time until it is just above Y, then picks the nearer of the two neighbouring lines, and
        ' ties go to the lower line on screen, EndY + 4.
        Dim i As Integer
        Dim j As Integer
        Dim EndY As Single

        For i = 1 To StepCount
            EndY = PositionY(MinPosition, i)
            If Y <= EndY + 1 + 4 Then
                j = i
                Exit For
            End If
        Next i

        Do While Not EndY < Y
            EndY -= 4
        Loop

        ' Example: EndY 149 after the loop and Y 151 gives 2 against 2, which is not less, so Y
        ' becomes 153; Y 150.5 gives 149.
        If Y - EndY < EndY + 4 - Y Then
            Y = EndY
        Else
            Y = EndY + 4
        End If

        ' In row 1 this line is 189 - 32 = 157, where PositionY places both upper position 35 and
        ' lower position 27; a Y snapped there is moved up 4 px to 153.
        If Y = GetScoreY(3, CShort(j)) - 4 * LineInterval Then
            Y -= 4
        End If

        NotesAreaY = Y

    End Function

    ''' <summary>
    ''' Shows a range or crossing warning in frmBase's message area in magenta. The numbers follow
    ''' BadPosition and BadPositionUD: 1 to 4 share one text, 5 and 6 another, and 7 to 10 each have
    ''' their own; any other number shows nothing.
    ''' </summary>
    Public Sub RangeError(ByVal Number As Integer)
        With fMessage
            Select Case Number
                Case 1, 2, 3, 4
                    My.Forms.frmBase.Message(.StringWord(200), Color.Magenta, True)
                Case 5, 6
                    My.Forms.frmBase.Message(.StringWord(202), Color.Magenta, True)
                Case 7
                    My.Forms.frmBase.Message(.StringWord(204), Color.Magenta, True)
                Case 8
                    My.Forms.frmBase.Message(.StringWord(205), Color.Magenta, True)
                Case 9
                    My.Forms.frmBase.Message(.StringWord(206), Color.Magenta, True)
                Case 10
                    My.Forms.frmBase.Message(.StringWord(207), Color.Magenta, True)
            End Select
        End With
    End Sub

    ' Range check of a position
    Public Function BadPosition(ByVal Position As Short, ByVal Area As Integer, ByVal Voice As Short) As Short
        ' Returns 0 when a position is acceptable, otherwise a code for RangeError. A note with a
        ' voice (1 bass to 4 soprano) is checked only against that voice's range, and the code is
        ' the voice number. A note without a voice is checked per staff: the staff must not
        ' already be full, no other note of the neighbouring voice may stray past that voice's
        ' range, and the new position must not cross the voices already present.
        Dim Result As Short
        Dim PitchNumber As Short = GetPitchNumber(Position, False, Area)
        Dim AltoIndex As Integer
        Dim SopranoIndex As Integer
        Dim BassIndex As Integer
        Dim TenorIndex As Integer

        If Voice > 0 Then
            Select Case Voice
                Case 1
                    If Position > GetPosition(Score.RangeBasH, 1, Area) Or Position < GetPosition(Score.RangeBasL, 1, Area) Then Result = 1
                Case 2
                    If Position > GetPosition(Score.RangeTnrH, 2, Area) Or Position < GetPosition(Score.RangeTnrL, 2, Area) Then Result = 2
                Case 3
                    If Position > GetPosition(Score.RangeAltH, 3, Area) Or Position < GetPosition(Score.RangeAltL, 3, Area) Then Result = 3
                Case 4
                    If Position < GetPosition(Score.RangeSopL, 4, Area) Or Position > GetPosition(Score.RangeSopH, 4, Area) Then Result = 4
            End Select
        Else
            ' Positions 29 to 34, between TnrPosition and AltPosition, match neither staff branch,
            ' so a note without a voice there always gets 0.
            If Position >= AltPosition Then
                ' 6 when the BeUpperM count is 2; 4 when the pitch is above RangeAltH and another
                ' soprano note is too; 3 when the pitch is from RangeAltL up to below RangeSopL
                ' and another alto note is below RangeSopL. The 4 and 3 overwrite 6, and the
                ' crossing checks below run only while the result is still 0.
                If CurrentArea(Area, "BeUpperM") = 2 Then Result = 6
                If PitchNumber > Score.RangeAltH Then
                    If CurrentArea(Area, "BeSoprano") > 0 Then Result = 4
                ElseIf PitchNumber < Score.RangeSopL And PitchNumber >= Score.RangeAltL Then
                    If CurrentArea(Area, "BeAlto") > 0 Then Result = 3
                End If
                ' 7 means the position is above the soprano note and 8 that it is below the alto
                ' note; when both hold, 8 wins because it is tested last.
                If Result = 0 Then
                    SopranoIndex = CurrentArea(Area, "Soprano")
                    AltoIndex = CurrentArea(Area, "Alto")
                    If SopranoIndex > 0 Then
                        If CType(colNotes(SopranoIndex), clsNotes).Position(SopranoIndex) < Position Then Result = 7
                    End If
                    If AltoIndex > 0 Then
                        If CType(colNotes(AltoIndex), clsNotes).Position(AltoIndex) > Position Then Result = 8
                    End If
                End If
            ElseIf Position <= TnrPosition Then
                ' Same scheme on the lower staff: 5 when two notes are present, 2 or 1 when the
                ' pitch and another tenor or bass note both lie beyond the neighbouring range,
                ' then 10 when the position is below the bass and 9 when it is above the tenor,
                ' with 9 winning when both hold.
                If CurrentArea(Area, "BeLowerM") = 2 Then Result = 5
                If PitchNumber > Score.RangeBasH And PitchNumber <= Score.RangeTnrH Then
                    If CurrentArea(Area, "BeTenor") > 0 Then Result = 2
                ElseIf PitchNumber < Score.RangeTnrL Then
                    If CurrentArea(Area, "BeBass") > 0 Then Result = 1
                End If
                If Result = 0 Then
                    BassIndex = CurrentArea(Area, "Bass")
                    TenorIndex = CurrentArea(Area, "Tenor")
                    If BassIndex > 0 Then
                        If CType(colNotes(BassIndex), clsNotes).Position(BassIndex) > Position Then Result = 10
                    End If
                    If TenorIndex > 0 Then
                        If CType(colNotes(TenorIndex), clsNotes).Position(TenorIndex) < Position Then Result = 9
                    End If
                End If
            End If
        End If

        Return Result
    End Function

    ' Crossing check with the neighbouring voice
    Public Function BadPositionUD(ByVal Position As Integer, ByVal Area As Integer, ByVal Voice As Short) As Boolean
        ' Checks a position against the pitched note of the paired voice in the same area (1 with
        ' 2, 3 with 4): it fails when the position is above a higher partner or below a lower one.
        ' On failure it shows message 7 or 8 for voices 3 and 4, or 9 or 10 for voices 1 and 2,
        ' and returns True.
        Dim BadVoice As Short
        Dim PairVoice As Short
        Dim i As Integer
        Dim NoteIndex As Integer

        ' Even voices pair with the voice below and odd voices with the voice above, so 4 pairs
        ' with 3 and 1 with 2.
        If Voice Mod 2 = 0 Then PairVoice = Voice - 1 Else PairVoice = Voice + 1

        For i = 1 To colAreaNotesIndex(Area).Count
            NoteIndex = CInt(colAreaNotesIndex(Area)(i))
            With cNote
                If .PitchNumber(NoteIndex) > 0 AndAlso .Voice(NoteIndex) = PairVoice Then
                    If PairVoice > Voice Then
                        If .Position(NoteIndex) < Position Then
                            BadVoice = Voice
                            Exit For
                        End If
                    Else
                        If .Position(NoteIndex) > Position Then
                            BadVoice = Voice
                            Exit For
                        End If
                    End If
                End If
            End With
        Next i

        If BadVoice > 0 Then
            If Voice > 2 Then RangeError(Voice + 4) Else RangeError(Voice + 8)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the pitch of the first note of the voice in the area, which is 0 for a rest, or -1
    ''' when the voice has no note there, so callers can tell a rest from an absent note.
    ''' </summary>
    Public Function CurrentAreaVoicePitch(ByVal Area As Integer, ByVal Voice As Integer) As Integer
        Dim i As Integer
        Dim NoteIndex As Integer

        For i = 1 To colAreaNotesIndex(Area).Count
            NoteIndex = CInt(colAreaNotesIndex(Area)(i))
            If cNote.Voice(NoteIndex) = Voice Then Return cNote.PitchNumber(NoteIndex)
        Next i

        Return -1
    End Function

    ''' <summary>
    ''' Returns the first note index of the voice in the area, rests included, or 0 when there is
    ''' none.
    ''' </summary>
    Public Function CurrentAreaVoiceIndex(ByVal Area As Integer, ByVal Voice As Integer) As Integer
        Dim i As Integer
        Dim NoteIndex As Integer

        For i = 1 To colAreaNotesIndex(Area).Count
            NoteIndex = CInt(colAreaNotesIndex(Area)(i))
            If cNote.Voice(NoteIndex) = Voice Then Return NoteIndex
        Next i

        Return 0
    End Function

    ''' <summary>
    ''' True when any note in the area has the voice, rests included; an Integer voice argument
    ''' selects this overload, and a String argument selects the Item overload below.
    ''' </summary>
    Public Function CurrentArea(ByVal Area As Integer, ByVal Voice As Integer) As Boolean
        Dim i As Integer
        Dim NoteIndex As Integer

        For i = 1 To colAreaNotesIndex(Area).Count
            NoteIndex = CInt(colAreaNotesIndex(Area)(i))
            If cNote.Voice(NoteIndex) = Voice Then Return True
        Next i

        Return False
    End Function

    ''' <summary>
    ''' Answers one named question about an area; an unknown Item returns 0. Most cases walk
    ''' colAreaNotesIndex(Area) and read the notes through cNote. The cases beginning with Be skip
    ''' CurNoteIndex, so the note being edited is not counted against itself, while the M variants
    ''' include it.
    ''' </summary>
    Public Function CurrentArea(ByVal Area As Integer, ByVal Item As String) As Integer
        Dim Result As Integer
        Dim NoteCount As Short
        Dim PitchCount As Short
        Dim RestCount As Short
        Dim NoRestCount As Short
        Dim UpperCount As Short
        Dim LowerCount As Short
        Dim UpperMCount As Short
        Dim LowerMCount As Short
        Dim UpSideDown As Short
        Dim OverLapCount As Short
        ' The same tonic offset as in the chord GetPosition, but taken from this area's tonality
        ' and mode; only OverLap11 uses it.
        Dim KeyShift As Short = Score.Tonality(Area) * 7 + CInt(Score.IsMinor(Area)) * 3
        Dim i As Integer
        Dim NoteIndex As Integer

        With cNote
            Select Case Item
                Case "NoteCount"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If .Voice(NoteIndex) > 0 Then NoteCount += 1
                    Next i
                    Result = NoteCount
                ' Asks cCorrect for the pitch of voices 1 to 4 instead of walking the area's
                ' notes, and counts the voices whose pitch is above 0.
                Case "PitchNoteCount"
                    For i = 1 To 4
                        If cCorrect.GetNotePitch(Area, CShort(i), False) > 0 Then PitchCount += 1
                    Next i
                    Result = PitchCount
                Case "RestCount"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If .Voice(NoteIndex) > 0 And .PitchNumber(NoteIndex) = 0 Then RestCount += 1
                    Next i
                    Result = RestCount
                ' Unlike RestCount, this counts any note with a pitch above 0, whatever its voice.
                Case "NoteCountNoRest"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If .PitchNumber(NoteIndex) > 0 Then NoRestCount += 1
                    Next i
                    Result = NoRestCount
                ' Soprano does not test Enabled, while Alto, Tenor and Bass return only an enabled
                ' note; each returns the first matching index or 0.
                Case "Soprano"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If .Voice(NoteIndex) = 4 Then
                            Result = NoteIndex
                            Exit For
                        End If
                    Next i
                Case "Alto"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If .Enabled(NoteIndex) And .Voice(NoteIndex) = 3 Then
                            Result = NoteIndex
                            Exit For
                        End If
                    Next i
                Case "Tenor"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If .Enabled(NoteIndex) And .Voice(NoteIndex) = 2 Then
                            Result = NoteIndex
                            Exit For
                        End If
                    Next i
                Case "Bass"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If .Enabled(NoteIndex) And .Voice(NoteIndex) = 1 Then
                            Result = NoteIndex
                            Exit For
                        End If
                    Next i
                ' Each Be check returns 1 when another note of that voice already lies beyond the
                ' neighbouring voice's limit: soprano above RangeAltH, alto below RangeSopL, tenor
                ' above RangeBasH, bass below RangeTnrL.
                Case "BeSoprano"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If NoteIndex <> CurNoteIndex And .Voice(NoteIndex) = 4 And .PitchNumber(NoteIndex) > Score.RangeAltH Then
                            Result = 1
                            Exit For
                        End If
                    Next i
                Case "BeAlto"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If NoteIndex <> CurNoteIndex And .Voice(NoteIndex) = 3 And .PitchNumber(NoteIndex) < Score.RangeSopL Then
                            Result = 1
                            Exit For
                        End If
                    Next i
                Case "BeTenor"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If NoteIndex <> CurNoteIndex And .Voice(NoteIndex) = 2 And .PitchNumber(NoteIndex) > Score.RangeBasH Then
                            Result = 1
                            Exit For
                        End If
                    Next i
                Case "BeBass"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If NoteIndex <> CurNoteIndex And .Voice(NoteIndex) = 1 And .PitchNumber(NoteIndex) < Score.RangeTnrL Then
                            Result = 1
                            Exit For
                        End If
                    Next i
                ' BeUpper and BeLower count the other notes on each staff, while BeUpperM and
                ' BeLowerM below count all of them, so BadPosition's test for 2 includes the
                ' current note.
                Case "BeUpper"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If NoteIndex <> CurNoteIndex And (.Voice(NoteIndex) = 4 Or .Voice(NoteIndex) = 3) Then UpperCount += 1
                    Next i
                    Result = UpperCount
                Case "BeLower"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If NoteIndex <> CurNoteIndex And (.Voice(NoteIndex) = 1 Or .Voice(NoteIndex) = 2) Then LowerCount += 1
                    Next i
                    Result = LowerCount
                Case "BeUpperM"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If .Voice(NoteIndex) = 4 Or .Voice(NoteIndex) = 3 Then UpperMCount += 1
                    Next i
                    Result = UpperMCount
                Case "BeLowerM"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If .Voice(NoteIndex) = 1 Or .Voice(NoteIndex) = 2 Then LowerMCount += 1
                    Next i
                    Result = LowerMCount
                Case "UpSideDown"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        ' And binds tighter than Or, so this reads as (higher voice with lower
                        ' position) or (lower voice with higher position) for the current note
                        ' against each note; comparing the note with itself never matches because
                        ' the voices are equal.
                        If .Voice(CurNoteIndex) > .Voice(NoteIndex) And .Position(CurNoteIndex) < .Position(NoteIndex) Or _
                           .Voice(CurNoteIndex) < .Voice(NoteIndex) And .Position(CurNoteIndex) > .Position(NoteIndex) Then
                            UpSideDown = 1
                            Exit For
                        End If
                    Next i
                    Result = UpSideDown
                ' Counts notes of every voice, rests included, whose class is 11 semitones above
                ' the area's tonic, the class just below the tonic; for key 0 major, pitch 71
                ' gives (71 + 60 - 0) Mod 12 = 11.
                Case "OverLap11"
                    For i = 1 To colAreaNotesIndex(Area).Count
                        NoteIndex = CInt(colAreaNotesIndex(Area)(i))
                        If (.PitchNumber(NoteIndex) + 60 - KeyShift) Mod 12 = 11 Then OverLapCount += 1
                    Next i
                    Result = OverLapCount
                ' Compares this area's row with the next area's; position 60 only supplies a Y,
                ' since NotesAreaY already takes the row from the area's label. A result of 1
                ' means this area is the last on its row.
                Case "StepEnd"
                    If GetSteps(NotesAreaY(Area, 60)) <> GetSteps(NotesAreaY(Area + 1, 60)) Then
                        Result = 1
                    Else
                        Result = 0
                    End If
                ' 1 when the previous area lies on another row, meaning this area starts its row.
                Case "StepFirst"
                    If GetSteps(NotesAreaY(Area, 60)) <> GetSteps(NotesAreaY(Area - 1, 60)) Then
                        Result = 1
                    Else
                        Result = 0
                    End If
            End Select
        End With

        Return Result
    End Function

    ''' <summary>
    ''' Appends one item to the combo box and records which chord it stands for. Index 0 starts a
    ''' new list: colBoxItem is cleared and an empty item is added; any other Index adds the chord's
    ''' name and stores ChordIndex under the key CStr(Index). Collection.Add throws on a duplicate
    ''' key, so each Index can be used only once between two calls with 0, and the combo box's own
    ''' items are not cleared here.
    ''' </summary>
    Public Sub Change_ChordBox(ByVal Sender As ChordBox, ByVal ChordIndex As Integer, ByVal Index As Short)
        Dim ChordData As Chord
        Dim ChordText As String

        If Index = 0 Then
            ChordText = ""
            colBoxItem.Clear()
        Else
            ChordData = cChord.GetChord(CStr(ChordIndex))
            ChordText = fMessage.ChordName(CShort(ChordIndex))
            colBoxItem.Add(ChordIndex, CStr(Index))
        End If

        With Sender
            .Items.Add(ChordText)
        End With
    End Sub

    ' Chord tree
    Public Sub ChordTreeView(ByVal IsMinor As Boolean)
        ' Rebuilds fChord's chord tree for major or minor in two passes over the same chord list.
        ' The first pass counts chords per group and subgroup so that only non-empty group and
        ' subgroup nodes are created; the second adds each chord as a leaf keyed by its list
        ' number, showing its name and tagged with its chord index. A range added only to the
        ' second pass would look up a node the first pass never created.
        Dim ChordCount As Integer = cChord.ChordCount(IsMinor)
        fChord.tvwChord.Nodes.Clear()

        Dim ChordNumber As Integer
        Dim ChordData As Chord
        Dim ChordIndex As Integer
        Dim i As Integer
        Dim j As Integer

        With fChord.tvwChord.Nodes
            Dim SubCount(5, 12) As Short
            Dim GroupCount(5) As Short

            For i = 1 To ChordCount
                ChordData = cChord.GetChord(i, IsMinor)
                ChordIndex = CInt(ChordData.Index)
                ' CInt(True) is -1, so in minor 1000 is subtracted before the ranges are tested;
                ' the Tag keeps the unshifted ChordIndex.
                ChordNumber = ChordIndex + CInt(IsMinor) * 1000

                ' Numbers in the gaps between ranges (61 to 90, 151 to 200, 401 to 500, 591 to
                ' 600, 671 to 700) fall in no subgroup and get no leaf in the second pass; numbers
                ' of 30 or less, zero and negatives included, go to the first subgroup.
                Select Case ChordNumber
                    Case Is <= 30
                        Select Case ChordNumber
                            Case Is <= 10
                                SubCount(0, 0) += 1
                                GroupCount(0) += 1
                            Case 11 To 20
                                SubCount(0, 1) += 1
                                GroupCount(0) += 1
                            Case 21 To 30
                                SubCount(0, 2) += 1
                                GroupCount(0) += 1
                        End Select
                    Case 31 To 100
                        Select Case ChordNumber
                            Case 31 To 40
                                SubCount(1, 0) += 1
                                GroupCount(1) += 1
                            Case 41 To 50
                                SubCount(1, 1) += 1
                                GroupCount(1) += 1
                            Case 51 To 60
                                SubCount(1, 2) += 1
                                GroupCount(1) += 1
                            Case 91 To 100
                                GroupCount(1) += 1
                                SubCount(1, 3) += 1
                        End Select
                    Case 101 To 150
                        Select Case ChordNumber
                            Case 101 To 110
                                SubCount(2, 0) += 1
                                GroupCount(2) += 1
                            Case 111 To 120
                                SubCount(2, 1) += 1
                                GroupCount(2) += 1
                            Case 121 To 130
                                SubCount(2, 2) += 1
                                GroupCount(2) += 1
                            Case 131 To 140
                                SubCount(2, 3) += 1
                                GroupCount(2) += 1
                            Case 141 To 150
                                SubCount(2, 4) += 1
                                GroupCount(2) += 1
                        End Select
                    Case 201 To 310
                        Select Case ChordNumber
                            Case 201 To 230
                                SubCount(3, 0) += 1
                                GroupCount(3) += 1
                            Case 231 To 260
                                SubCount(3, 1) += 1
                                GroupCount(3) += 1
                            Case 261 To 300
                                SubCount(3, 2) += 1
                                GroupCount(3) += 1
                            Case 301 To 310
                                SubCount(3, 3) += 1
                                GroupCount(3) += 1
                        End Select
                    Case 311 To 500
                        Select Case ChordNumber
                            Case 311 To 320
                                SubCount(4, 0) += 1
                                GroupCount(4) += 1
                            Case 321 To 330
                                SubCount(4, 1) += 1
                                GroupCount(4) += 1
                            Case 331 To 350
                                SubCount(4, 2) += 1
                                GroupCount(4) += 1
                            Case 351 To 360
                                SubCount(4, 3) += 1
                                GroupCount(4) += 1
                            Case 361 To 370
                                SubCount(4, 4) += 1
                                GroupCount(4) += 1
                            Case 371 To 380
                                SubCount(4, 5) += 1
                                GroupCount(4) += 1
                            Case 381 To 390
                                SubCount(4, 6) += 1
                                GroupCount(4) += 1
                            Case 391 To 400
                                SubCount(4, 7) += 1
                                GroupCount(4) += 1
                        End Select
                    Case 501 To 700
                        Select Case ChordNumber
                            Case 501 To 510
                                SubCount(5, 0) += 1
                                GroupCount(5) += 1
                            Case 511 To 520
                                SubCount(5, 1) += 1
                                GroupCount(5) += 1
                            Case 521 To 530
                                SubCount(5, 2) += 1
                                GroupCount(5) += 1
                            Case 531 To 540
                                SubCount(5, 3) += 1
                                GroupCount(5) += 1
                            Case 541 To 550
                                SubCount(5, 4) += 1
                                GroupCount(5) += 1
                            Case 551 To 560
                                SubCount(5, 5) += 1
                                GroupCount(5) += 1
                            Case 561 To 570
                                SubCount(5, 6) += 1
                                GroupCount(5) += 1
                            Case 571 To 580
                                SubCount(5, 7) += 1
                                GroupCount(5) += 1
                            Case 581 To 590
                                SubCount(5, 8) += 1
                                GroupCount(5) += 1
                            Case 601 To 610
                                SubCount(5, 9) += 1
                                GroupCount(5) += 1
                            Case 611 To 650
                                SubCount(5, 10) += 1
                                GroupCount(5) += 1
                            Case 651 To 660
                                SubCount(5, 11) += 1
                                GroupCount(5) += 1
                            Case 661 To 670
                                SubCount(5, 12) += 1
                                GroupCount(5) += 1
                        End Select
                End Select
            Next i

            ' A group node is added only when at least one of its chords was counted, and each
            ' subgroup node only when it has a chord, so empty headings never appear.
            If GroupCount(0) > 0 Then
                .Add("std", fMessage.StringWord(114))
                If SubCount(0, 0) > 0 Then .Item("std").Nodes.Add("b1", fMessage.StringWord(115))
                If SubCount(0, 1) > 0 Then .Item("std").Nodes.Add("b3", fMessage.StringWord(116))
                If SubCount(0, 2) > 0 Then .Item("std").Nodes.Add("b5", fMessage.StringWord(117))
            End If
            If GroupCount(1) > 0 Then
                .Add("79th", fMessage.StringWord(118))
                If SubCount(1, 0) > 0 Then .Item("79th").Nodes.Add("7th5", fMessage.StringWord(123))
                If SubCount(1, 1) > 0 Then .Item("79th").Nodes.Add("7th2", fMessage.StringWord(124))
                If SubCount(1, 2) > 0 Then .Item("79th").Nodes.Add("7th4", fMessage.StringWord(125))
                If SubCount(1, 3) > 0 Then .Item("79th").Nodes.Add("9th", fMessage.StringWord(119))
            End If
            If GroupCount(2) > 0 Then
                .Add("dd", fMessage.StringWord(120))
                If SubCount(2, 0) > 0 Then .Item("dd").Nodes.Add("5V", fMessage.StringWord(126))
                If SubCount(2, 1) > 0 Then .Item("dd").Nodes.Add("5V7", fMessage.StringWord(127))
                If SubCount(2, 2) > 0 Then .Item("dd").Nodes.Add("5V9", fMessage.StringWord(128))
                If SubCount(2, 3) > 0 Then .Item("dd").Nodes.Add("5V7-", fMessage.StringWord(145))
                If SubCount(2, 4) > 0 Then .Item("dd").Nodes.Add("5V9-", fMessage.StringWord(146))
            End If
            If GroupCount(3) > 0 Then
                ' This group's heading text follows the first area's mode, Score.IsMinor(0), not
                ' the IsMinor argument.
                If Score.IsMinor(0) Then
                    .Add("od", fMessage.StringWord(148))
                Else
                    .Add("od", fMessage.StringWord(147))
                End If
                If SubCount(3, 0) > 0 Then .Item("od").Nodes.Add("2V", fMessage.StringWord(149))
                If SubCount(3, 1) > 0 Then .Item("od").Nodes.Add("4V", fMessage.StringWord(150))
                If SubCount(3, 2) > 0 Then .Item("od").Nodes.Add("6V", fMessage.StringWord(151))
                If SubCount(3, 3) > 0 Then .Item("od").Nodes.Add("VI/3", fMessage.StringWord(154))
            End If
            ' Group 5 is added before group 4, so its node appears above the others group in the
            ' tree.
            If GroupCount(5) > 0 Then
                .Add("m", fMessage.StringWord(121))
                If SubCount(5, 0) > 0 Then .Item("m").Nodes.Add("m2", fMessage.StringWord(129))
                If SubCount(5, 1) > 0 Then .Item("m").Nodes.Add("m4", fMessage.StringWord(130))
                If SubCount(5, 2) > 0 Then .Item("m").Nodes.Add("m6", fMessage.StringWord(131))
                If SubCount(5, 3) > 0 Then .Item("m").Nodes.Add("m7th2", fMessage.StringWord(132))
                If SubCount(5, 4) > 0 Then .Item("m").Nodes.Add("m7th4", fMessage.StringWord(133))
                If SubCount(5, 5) > 0 Then .Item("m").Nodes.Add("m9th", fMessage.StringWord(134))
                If SubCount(5, 6) > 0 Then .Item("m").Nodes.Add("m9th5", fMessage.StringWord(135))
                If SubCount(5, 7) > 0 Then .Item("m").Nodes.Add("m7th5-", fMessage.StringWord(140))
                If SubCount(5, 8) > 0 Then .Item("m").Nodes.Add("m9th5-", fMessage.StringWord(136))
                If SubCount(5, 9) > 0 Then .Item("m").Nodes.Add("m4V", fMessage.StringWord(152))
                If SubCount(5, 10) > 0 Then .Item("m").Nodes.Add("m6V", fMessage.StringWord(153))
                If SubCount(5, 11) > 0 Then .Item("m").Nodes.Add("m-II", fMessage.StringWord(137))
                If SubCount(5, 12) > 0 Then .Item("m").Nodes.Add("mIV_", fMessage.StringWord(138))
            End If
            If GroupCount(4) > 0 Then
                .Add("others", fMessage.StringWord(122))
                If SubCount(4, 0) > 0 Then .Item("others").Nodes.Add("-II", fMessage.StringWord(141))
                If SubCount(4, 1) > 0 Then .Item("others").Nodes.Add("+IV7", fMessage.StringWord(144))
                If SubCount(4, 2) > 0 Then .Item("others").Nodes.Add("IV+6", fMessage.StringWord(143))
                If SubCount(4, 3) > 0 Then .Item("others").Nodes.Add("+I+IV", fMessage.StringWord(142))
                If SubCount(4, 4) > 0 Then .Item("others").Nodes.Add("I7", fMessage.StringWord(155))
                If SubCount(4, 5) > 0 Then .Item("others").Nodes.Add("III", fMessage.StringWord(156))
                If SubCount(4, 6) > 0 Then .Item("others").Nodes.Add("VI7", fMessage.StringWord(157))
                If SubCount(4, 7) > 0 Then .Item("others").Nodes.Add("VII", fMessage.StringWord(158))
            End If

            For j = 1 To ChordCount
                ChordData = cChord.GetChord(j, IsMinor)
                ChordIndex = CInt(ChordData.Index)
                ChordNumber = ChordIndex + CInt(IsMinor) * 1000

                Select Case ChordNumber
                    Case Is <= 10
                        .Item("std").Nodes("b1").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("std").Nodes("b1").Nodes(CStr(j)).Tag = ChordIndex
                    Case 11 To 20
                        .Item("std").Nodes("b3").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("std").Nodes("b3").Nodes(CStr(j)).Tag = ChordIndex
                    Case 21 To 30
                        .Item("std").Nodes("b5").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("std").Nodes("b5").Nodes(CStr(j)).Tag = ChordIndex
                    Case 31 To 40
                        .Item("79th").Nodes("7th5").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("79th").Nodes("7th5").Nodes(CStr(j)).Tag = ChordIndex
                    Case 41 To 50
                        .Item("79th").Nodes("7th2").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("79th").Nodes("7th2").Nodes(CStr(j)).Tag = ChordIndex
                    Case 51 To 60
                        .Item("79th").Nodes("7th4").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("79th").Nodes("7th4").Nodes(CStr(j)).Tag = ChordIndex
                    Case 91 To 100
                        .Item("79th").Nodes("9th").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("79th").Nodes("9th").Nodes(CStr(j)).Tag = ChordIndex
                    Case 101 To 110
                        .Item("dd").Nodes("5V").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("dd").Nodes("5V").Nodes(CStr(j)).Tag = ChordIndex
                    Case 111 To 120
                        .Item("dd").Nodes("5V7").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("dd").Nodes("5V7").Nodes(CStr(j)).Tag = ChordIndex
                    Case 121 To 130
                        .Item("dd").Nodes("5V9").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("dd").Nodes("5V9").Nodes(CStr(j)).Tag = ChordIndex
                    Case 131 To 140
                        .Item("dd").Nodes("5V7-").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("dd").Nodes("5V7-").Nodes(CStr(j)).Tag = ChordIndex
                    Case 141 To 150
                        .Item("dd").Nodes("5V9-").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("dd").Nodes("5V9-").Nodes(CStr(j)).Tag = ChordIndex
                    Case 201 To 230
                        .Item("od").Nodes("2V").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("od").Nodes("2V").Nodes(CStr(j)).Tag = ChordIndex
                    Case 231 To 260
                        .Item("od").Nodes("4V").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("od").Nodes("4V").Nodes(CStr(j)).Tag = ChordIndex
                    Case 261 To 300
                        .Item("od").Nodes("6V").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("od").Nodes("6V").Nodes(CStr(j)).Tag = ChordIndex
                    Case 301 To 310
                        .Item("od").Nodes("VI/3").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("od").Nodes("VI/3").Nodes(CStr(j)).Tag = ChordIndex
                    Case 311 To 320
                        .Item("others").Nodes("-II").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("others").Nodes("-II").Nodes(CStr(j)).Tag = ChordIndex
                    Case 321 To 330
                        .Item("others").Nodes("+IV7").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("others").Nodes("+IV7").Nodes(CStr(j)).Tag = ChordIndex
                    Case 331 To 350
                        .Item("others").Nodes("IV+6").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("others").Nodes("IV+6").Nodes(CStr(j)).Tag = ChordIndex
                    Case 351 To 360
                        .Item("others").Nodes("+I+IV").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("others").Nodes("+I+IV").Nodes(CStr(j)).Tag = ChordIndex
                    Case 361 To 370
                        .Item("others").Nodes("I7").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("others").Nodes("I7").Nodes(CStr(j)).Tag = ChordIndex
                    Case 371 To 380
                        .Item("others").Nodes("III").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("others").Nodes("III").Nodes(CStr(j)).Tag = ChordIndex
                    Case 381 To 390
                        .Item("others").Nodes("VI7").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("others").Nodes("VI7").Nodes(CStr(j)).Tag = ChordIndex
                    Case 391 To 400
                        .Item("others").Nodes("VII").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("others").Nodes("VII").Nodes(CStr(j)).Tag = ChordIndex
                    Case 501 To 510
                        .Item("m").Nodes("m2").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m2").Nodes(CStr(j)).Tag = ChordIndex
                    Case 511 To 520
                        .Item("m").Nodes("m4").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m4").Nodes(CStr(j)).Tag = ChordIndex
                    Case 521 To 530
                        .Item("m").Nodes("m6").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m6").Nodes(CStr(j)).Tag = ChordIndex
                    Case 531 To 540
                        .Item("m").Nodes("m7th2").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m7th2").Nodes(CStr(j)).Tag = ChordIndex
                    Case 541 To 550
                        .Item("m").Nodes("m7th4").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m7th4").Nodes(CStr(j)).Tag = ChordIndex
                    Case 551 To 560
                        .Item("m").Nodes("m9th").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m9th").Nodes(CStr(j)).Tag = ChordIndex
                    Case 561 To 570
                        .Item("m").Nodes("m9th5").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m9th5").Nodes(CStr(j)).Tag = ChordIndex
                    Case 571 To 580
                        .Item("m").Nodes("m7th5-").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m7th5-").Nodes(CStr(j)).Tag = ChordIndex
                    Case 581 To 590
                        .Item("m").Nodes("m9th5-").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m9th5-").Nodes(CStr(j)).Tag = ChordIndex
                    Case 601 To 610
                        .Item("m").Nodes("m4V").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m4V").Nodes(CStr(j)).Tag = ChordIndex
                    Case 611 To 650
                        .Item("m").Nodes("m6V").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m6V").Nodes(CStr(j)).Tag = ChordIndex
                    Case 651 To 660
                        .Item("m").Nodes("m-II").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("m-II").Nodes(CStr(j)).Tag = ChordIndex
                    Case 661 To 670
                        .Item("m").Nodes("mIV_").Nodes.Add(CStr(j), fMessage.ChordName(CShort(ChordIndex)))
                        .Item("m").Nodes("mIV_").Nodes(CStr(j)).Tag = ChordIndex
                End Select
            Next j
        End With
    End Sub

    ' Tonality table
    Public Sub BuildTonality(ByVal Key As Short, ByVal IsDefault As Boolean)
        ' Builds the 60-entry scale for a key given as a signed count of sharps (positive) or
        ' flats (negative): entry 0 is the C-class step, and each following entry adds a tone or a
        ' semitone. IsDefault True writes only ArrayDefaultTonality; False writes ArrayTonality
        ' and ArrayModTonality. Key 0 gives 24, 26, 28, 29, 31, 33, 35, 36 and so on, key 1 raises
        ' entry 3 to 30, and key -1 lowers entry 6 to 34.
        Dim Octave As Short
        Dim Pitch As Short
        Dim i As Integer

        ' Keys of 7 or more start one semitone higher and negative keys one lower, so key 7 begins
        ' on 25 and key -7 on 23 while keeping the step pattern of key 0.
        If Key < 0 Then Octave = -1 Else Octave = Key \ 7
        Pitch = 23 + Octave

        For i = 1 To 60
            If Key >= 0 Then
                ' ((x Mod 7) + 1) \ 7 is 1 only when x Mod 7 is 6, so each term turns one
                ' whole-tone step of 2 in seven into a semitone; for key 0 this happens at i = 1,
                ' 8, 15 and so on and at i = 4, 11, 18 and so on, and each added sharp moves those
                ' places.
                Pitch += 2 - ((i + 3 * Key + 5) Mod 7 + 1) \ 7 - ((i + 3 * Key + 2) Mod 7 + 1) \ 7
            Else
                ' Adding -Key * 7, a multiple of 7, leaves the remainders unchanged but keeps the
                ' Mod argument positive for negative keys; VB Mod of a negative number is
                ' negative, which would not match the test against 6.
                Pitch += 2 - ((i + 3 * Key + 5 - Key * 7) Mod 7 + 1) \ 7 - ((i + 3 * Key + 2 - Key * 7) Mod 7 + 1) \ 7
            End If
            If IsDefault Then
                ArrayDefaultTonality(i - 1) = Pitch
            Else
                ArrayTonality(i - 1) = Pitch
                ArrayModTonality(i - 1) = Pitch
            End If
        Next i
    End Sub

    Public Sub BuildTonality(ByVal Key As Short, ByVal Area As Integer)
        Dim Octave As Short
        Dim Pitch As Short
        Dim i As Integer

        If Key < 0 Then Octave = -1 Else Octave = Key \ 7
        Pitch = 23 + Octave

        For i = 1 To 60
            If Key >= 0 Then
                Pitch += 2 - ((i + 3 * Key + 5) Mod 7 + 1) \ 7 - ((i + 3 * Key + 2) Mod 7 + 1) \ 7
            Else
                Pitch += 2 - ((i + 3 * Key + 5 - Key * 7) Mod 7 + 1) \ 7 - ((i + 3 * Key + 2 - Key * 7) Mod 7 + 1) \ 7
            End If
        Next i
    End Sub

    Public Sub BuildTonality(ByVal Key As Short)
        ' The same scale as the IsDefault overload, written only to ArrayModTonality, so
        ' ArrayTonality and the default table keep their contents.
        Dim Octave As Short
        Dim Pitch As Short
        Dim i As Integer

        If Key < 0 Then Octave = -1 Else Octave = Key \ 7
        Pitch = 23 + Octave

        For i = 1 To 60
            If Key >= 0 Then
                Pitch += 2 - ((i + 3 * Key + 5) Mod 7 + 1) \ 7 - ((i + 3 * Key + 2) Mod 7 + 1) \ 7
            Else
                Pitch += 2 - ((i + 3 * Key + 5 - Key * 7) Mod 7 + 1) \ 7 - ((i + 3 * Key + 2 - Key * 7) Mod 7 + 1) \ 7
            End If
            ArrayModTonality(i - 1) = Pitch
        Next i
    End Sub

    '1.DistanceLine
    Public Sub SubLine(ByVal Sender As PictureBox, ByVal X As Single, ByVal Y As Single)
        ' Shows ledger lines for the position under the pointer. Outside picChord it first erases
        ' earlier lines in the slot and centres the new ones on the slot that NotesArea finds; on
        ' picChord it uses X itself and skips the erasing. The new lines are drawn only on the
        ' control's surface, not into the bitmap.
        Dim TrebleG_Y1 As Single
        Dim TrebleG_Y2 As Single
        Dim BassF_Y2 As Single
        Dim BassF_Y1 As Single
        Dim lX1 As Single
        Dim lX2 As Single
        Dim EndY As Single
        Dim PointY As Single

        Dim grf As Graphics
        Dim l As Short
        Dim Index As Integer
        Dim Position As Short
        Dim Steps As Integer
        Dim LowG As Single
        Dim IsChord As Boolean

        Index = NotesArea(X, Y)

        grf = Sender.CreateGraphics

        If Sender.Name = "picChord" Then
            IsChord = True
        Else
            IsChord = False
        End If

        Position = GetPosition(CSng(Y))

        Steps = GetSteps(Y)

        TrebleG_Y1 = GetScoreY(1, CShort(Steps))
        TrebleG_Y2 = GetScoreY(2, CShort(Steps))
        BassF_Y2 = GetScoreY(3, CShort(Steps))
        BassF_Y1 = GetScoreY(4, CShort(Steps))

        If IsChord Then
            lX1 = X - 10
            lX2 = X + 9
        Else
            lX1 = NotesAreaX(Index) - 10
            lX2 = NotesAreaX(Index) + 9
        End If

        LowG = PositionY(MaxPosition, Steps)
        EndY = PositionY(MinPosition, Steps)

        If Not IsChord Then
            ' Clears ledger lines left at this slot. Every line interval between the highest and
            ' lowest allowed positions that lies above the upper staff, below the lower staff, or
            ' between the staves is painted white in the bitmap and on screen.
            Do While LowG < EndY
                If (LowG < TrebleG_Y1 Or LowG > BassF_Y1) _
         Or (LowG > TrebleG_Y2 And LowG < BassF_Y2) Then
                    flagGraphics.DrawLine(Pens.White, lX1, LowG, lX2, LowG)
                    grf.DrawLine(Pens.White, lX1, LowG, lX2, LowG)
                End If
                LowG = LowG + LineInterval
            Loop
        End If

        ' PointY cancels the 1 px that GetScoreY adds, so lines fall on whole multiples of
        ' LineInterval from the staff lines; below the lower staff in row 1 they start at 221 + 8
        ' - 1 = 228.
        PointY = 1
        ' Line counts: (11 - Position) \ 2 below the lower staff, (Position - 49) \ 2 above the
        ' upper staff, (41 - Position) \ 2 below the upper staff for positions 35 to 40, and
        ' (Position - 19) \ 2 above the lower staff for 20 to 28; position 7 draws 2 lines, 35
        ' draws 3 and 28 draws 4.
        If Position < 11 Then
            LowG = BassF_Y1 + LineInterval - PointY
            For l = 1 To (11 - Position) \ 2
                grf.DrawLine(Pens.Black, lX1, LowG, lX2, LowG)
                LowG += LineInterval
            Next l
        ElseIf Position > 49 Then
            LowG = TrebleG_Y1 - LineInterval - PointY
            For l = 1 To (Position - 49) \ 2
                grf.DrawLine(Pens.Black, lX1, LowG, lX2, LowG)
                LowG -= LineInterval
            Next l
        ElseIf Position < 41 And Position >= 35 Then
            LowG = TrebleG_Y2 + LineInterval - PointY
            For l = 1 To (41 - Position) \ 2
                grf.DrawLine(Pens.Black, lX1, LowG, lX2, LowG)
                LowG += LineInterval
            Next l
        ElseIf Position > 19 And Position <= 28 Then
            LowG = BassF_Y2 - LineInterval - PointY
            For l = 1 To (Position - 19) \ 2
                grf.DrawLine(Pens.Black, lX1, LowG, lX2, LowG)
                LowG -= LineInterval
            Next l
        End If

        grf.Dispose()
    End Sub

    '2.DistanceLine
    Public Sub SubLine(ByVal Sender As PictureBox, ByVal Index As Integer)
        ' Draws the ledger lines of a stored note into the bitmap only, through flagGraphics, with
        ' the same counts as the pointer version but centred on the note's own X; rests draw
        ' nothing and nothing is erased.
        Dim TrebleG_Y1 As Single
        Dim TrebleG_Y2 As Single
        Dim BassF_Y2 As Single
        Dim BassF_Y1 As Single
        Dim l As Short
        Dim Position As Short
        Dim lX As Single
        Dim lX1 As Single
        Dim lX2 As Single
        Dim lY As Single
        Dim NoteY As Single
        Dim Steps As Integer
        Dim PointY As Single

        PointY = 1
        Position = cNote.Position(Index)
        If cNote.PitchNumber(Index) > 0 Then

            lX = cNote.LocationX(Index)
            NoteY = cNote.LocationY(Index)
            Steps = GetSteps(NoteY)
            TrebleG_Y1 = GetScoreY(1, CShort(Steps))
            TrebleG_Y2 = GetScoreY(2, CShort(Steps))
            BassF_Y2 = GetScoreY(3, CShort(Steps))
            BassF_Y1 = GetScoreY(4, CShort(Steps))

            lX1 = lX - 10
            lX2 = lX + 9

            If Position < 11 Then
                lY = BassF_Y1 + LineInterval - PointY
                For l = 1 To (11 - Position) \ 2
                    flagGraphics.DrawLine(Pens.Black, lX1, lY, lX2, lY)
                    lY += LineInterval
                Next l
            ElseIf Position > 49 Then
                lY = TrebleG_Y1 - LineInterval - PointY
                For l = 1 To (Position - 49) \ 2
                    flagGraphics.DrawLine(Pens.Black, lX1, lY, lX2, lY)
                    lY -= LineInterval
                Next l
            ElseIf Position < 41 And Position >= 35 Then
                lY = TrebleG_Y2 + LineInterval - PointY
                For l = 1 To (41 - Position) \ 2
                    flagGraphics.DrawLine(Pens.Black, lX1, lY, lX2, lY)
                    lY += LineInterval
                Next l
            ElseIf Position > 19 And Position <= 28 Then
                lY = BassF_Y2 - LineInterval - PointY
                For l = 1 To (Position - 19) \ 2
                    flagGraphics.DrawLine(Pens.Black, lX1, lY, lX2, lY)
                    lY -= LineInterval
                Next l
            End If
        End If

    End Sub

    '3.Location
    Public Sub WebSiteOpen(ByVal Url As String)
        ' Opens Url by handing it to the desktop's opener, xdg-open. A failure only shows a message box.
        Dim Proc As System.Diagnostics.Process
        Proc = New System.Diagnostics.Process()

        Proc.StartInfo.FileName = "xdg-open"
        Proc.StartInfo.Arguments = Url
        Proc.StartInfo.CreateNoWindow = True

        'Start
        Try
            Proc.Start()

            'Error
        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringWord(301), _
             MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs after both a successful start and a caught failure, so the Process object is
        ' released either way.
        Proc.Dispose()
    End Sub

    ' Combine Note 
    Public Function Combine_Note(ByVal Index As Integer, ByVal NextBar As Short) As Integer
        ' Looks for a later note that could merge with the given one. With NextBar 0 it returns
        ' the first later note in the same bar and voice that is not longer, but only if its pitch
        ' and position also match; otherwise it returns a note in the following bar with the same
        ' voice, pitch and position that is not longer. Returns 0 for tied notes, notes with a
        ' negative voice, half-cadence areas, the last area, or no match.
        Dim Area As Integer
        Dim NewArea As Integer
        Dim FirstIndex As Integer
        Dim NextIndex As Integer
        Dim SearchIndex As Integer
        Dim NoteIndex As Integer
        Dim PreArea As Short
        Dim Voice As Short
        Dim Bar As Short
        Dim Position As Short
        Dim PitchNumber As Short
        Dim cLabel As ChordLabel

        ' Note variable
        With cNote
            Area = .Area(Index)
            Bar = .Bar(Index)
            Voice = .Voice(Index)
            PitchNumber = .PitchNumber(Index)
            Position = .Position(Index)

            PreArea = 0
            cLabel = CType(colChordLabel(Area), ChordLabel)

            ' Every early exit leaves the function's default return value, 0.
            If .Voice(Index) < 0 Or .TieIndex(Index) > 0 Then
                GoTo ExitModule
            End If

            If cLabel.HalfCadence = True Then GoTo ExitModule

            '*Tie++Next Area Note Look up
            If Area < Score.AreaCount Then
                PreArea = Area + 1
                NewArea = Note.GetBar(PreArea)
                ' NewArea holds a bar number from Note.GetBar; this loop walks the later areas
                ' while they stay in the note's bar and takes the first note of the same voice and
                ' bar that is not longer.
                Do While NewArea = Bar
                    For SearchIndex = 1 To colAreaNotesIndex(PreArea).Count
                        NoteIndex = CInt(colAreaNotesIndex(PreArea)(SearchIndex))
                        If NoteIndex <> Index And .Voice(NoteIndex) = Voice And _
                          .Bar(NoteIndex) = Bar And _
                          .Duration(NoteIndex) <= .Duration(Index) Then
                            FirstIndex = NoteIndex
                            Exit Do
                        End If
                    Next SearchIndex
                    PreArea += 1
                    NewArea = Note.GetBar(PreArea)
                Loop

                ' A candidate with a different pitch or position cancels the match, and the
                ' following-bar search is then skipped, so both modes return 0.
                If FirstIndex > 0 Then
                    If .PitchNumber(FirstIndex) <> PitchNumber Or _
                     .Position(FirstIndex) <> Position Then
                        FirstIndex = 0
                    End If
                Else
                    ' Reached only when the rest of the bar held no candidate: advance to the
                    ' first area of a later bar, or stop at the last area, and look there for a
                    ' note in bar Bar + 1 with the same voice, pitch and position and a duration
                    ' no longer than this one.
                    PreArea = Area
                    'Next Area Note Look up
                    Do While PreArea < Score.AreaCount
                        PreArea += 1
                        NewArea = Note.GetBar(PreArea)
                        If NewArea > Bar Then Exit Do
                    Loop
                    For SearchIndex = 1 To colAreaNotesIndex(PreArea).Count
                        NoteIndex = CInt(colAreaNotesIndex(PreArea)(SearchIndex))
                        If NoteIndex <> Index And .Voice(NoteIndex) = Voice And _
                          .PitchNumber(NoteIndex) = PitchNumber And _
                          .Bar(NoteIndex) = Bar + 1 And _
                          .Duration(NoteIndex) <= .Duration(Index) And _
                          .Position(NoteIndex) = Position Then
                            NextIndex = NoteIndex
                            Exit For
                        End If
                    Next SearchIndex

                End If

                ' NextBar 0 asks for the same-bar match; any other value asks for the
                ' following-bar match.
                If NextBar = 0 Then
                    Combine_Note = FirstIndex
                Else
                    Combine_Note = NextIndex
                End If
            End If
        End With

ExitModule:
    End Function

    ''' <summary>
    ''' With edits pending it asks a Yes/No question with No as the default button. No returns
    ''' False; Yes clears the edited state through SetEdit and returns True without saving anything
    ''' here; with no edits it returns True at once.
    ''' </summary>
    Public Function SaveCheck() As Boolean
        Dim Answer As DialogResult

        If IsEdit Then
            Answer = MessageBox.Show(fMessage.StringWord(320), fMessage.StringWord(62), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Answer = DialogResult.No Then
                Return False
            Else
                SetEdit(False)
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ' License key check
    Public Function IsLicensekey(ByVal Licensekey As String) As Boolean
        ' Accepts two key formats by length: 1 to 15 characters with a digit checksum, or exactly
        ' 16 characters in four blocks of four. Any exception in either check, such as a non-digit
        ' where a digit is read, makes the key invalid, and every other length is invalid.
        ' Licensekey must not be Nothing, since its Length is read outside both Try blocks.
        Dim Result As Boolean
        Dim CheckSum As Integer
        Dim KeyLength As Integer
        Dim Code1 As String
        Dim Code2 As String
        Dim Head As String
        Dim Body As String
        Dim Digit As String
        Dim Expected As Integer
        Dim i As Integer
        Dim Hexes() As String
        Dim Block1 As String
        Dim Block2 As String
        Dim Block3 As String
        Dim Block4 As String
        Dim HexString As String
        Dim Divisor As Integer
        Dim Letters As String
        Dim Values() As Short
        Dim Parts() As String
        Dim NumberText As String
        Dim BaseValue As Long
        Dim k As Integer
        Dim m As Integer

        If Licensekey.Length < 16 And Licensekey.Length > 0 Then
            Try
                Body = Licensekey.Substring(4)
                Head = Licensekey.Substring(0, 1)
                Digit = Licensekey.Substring(3, 1)
                ' The character code of the first character minus 61 gives how many characters of
                ' Body take part in the checksum.
                KeyLength = Asc(Head) - 61
                ' Weighted sum: each of those characters, read as a digit, times its 1-based
                ' place; it must equal KeyLength * 10 + (KeyLength - 4) * 15 plus the digit at
                ' index 3.
                For i = 1 To KeyLength
                    CheckSum += CInt(Mid(Body, i, 1)) * i
                Next i
                Expected = KeyLength * 10 + (KeyLength - 4) * 15 + CInt(Digit)
                If Expected = CheckSum Then
                    ' The characters at indexes 1 and 2 of the key must equal letters derived from
                    ' digits of Body at fixed places counted from KeyLength, each number reduced
                    ' Mod 26 and turned into a capital letter.
                    Code1 = CStr(Chr(CInt(StrReverse(Mid(Body, KeyLength - 3, 2))) Mod 26 + 65))
                    Code2 = CStr(Chr(CInt(Mid(Body, KeyLength - 1)) Mod 26 + 65))
                    If Licensekey = Head & Code2 & Code1 & Digit & Body Then
                        Result = True
                    Else
                        Result = False
                    End If
                End If
            Catch ex As Exception
                Result = False
            End Try
        ElseIf Licensekey.Length = 16 Then
            Try
                ReDim Parts(6)
                ReDim Values(15)
                ReDim Hexes(8)
                HexString = "&H"
                Divisor = 1961228
                Letters = "ILOKEDAWYBTMUSPNGRHVCFJQXZ"
                ' Each block's characters are spread into seven check letters (Parts) and nine
                ' hex-style digits (Hexes) in a fixed order; the digits are then shifted down by
                ' one, with G read as F, and turned into numbers, letters through their index in
                ' Letters.
                Block1 = Licensekey.Substring(0, 4)
                Block2 = Licensekey.Substring(4, 4)
                Block3 = Licensekey.Substring(8, 4)
                Block4 = Licensekey.Substring(12, 4)
                Parts(3) = Block1.Substring(0, 1)
                Hexes(4) = Block1.Substring(1, 1)
                Parts(0) = Block1.Substring(2, 1)
                Hexes(7) = Block1.Substring(3, 1)
                Parts(4) = Block2.Substring(0, 1)
                Parts(1) = Block2.Substring(1, 1)
                Hexes(1) = Block2.Substring(2, 1)
                Hexes(8) = Block2.Substring(3, 1)
                Parts(5) = Block3.Substring(0, 1)
                Hexes(0) = Block3.Substring(1, 1)
                Hexes(6) = Block3.Substring(2, 1)
                Parts(2) = Block3.Substring(3, 1)
                Parts(6) = Block4.Substring(0, 1)
                Hexes(5) = Block4.Substring(1, 1)
                Hexes(2) = Block4.Substring(2, 1)
                Hexes(3) = Block4.Substring(3, 1)
                Values(9) = Letters.IndexOf(Parts(0))
                Values(10) = Letters.IndexOf(Parts(1))
                Values(11) = Letters.IndexOf(Parts(2))
                For k = 0 To 8
                    If Hexes(k) = "G" Then
                        Hexes(k) = "F"
                    Else
                        Hexes(k) = Hex(Val("&H" & Hexes(k)) - 1)
                    End If
                    If IsNumeric(Hexes(k)) Then
                        Values(k) = CShort(Hexes(k))
                    Else
                        Values(k) = Letters.IndexOf(Hexes(k))
                    End If
                Next k
                ' Values 12 to 15 are sums Mod 26 over chosen digits and the indexes of Parts 0 to
                ' 2; Parts 3 to 6 must be the characters of Letters at those sums.
                Values(12) = (Values(4) + Values(9) + Values(7)) Mod 26
                Values(13) = (Values(10) + Values(2) + Values(8)) Mod 26
                Values(14) = (Values(0) + Values(6) + Values(11)) Mod 26
                Values(15) = (Values(12) + Values(13) + Values(14) + Values(5) + Values(2) + Values(3)) Mod 26
                NumberText = "&H1" & Values(9).ToString("D2") & Values(10).ToString("D2") & Values(11).ToString("D2") & "AB"
                BaseValue = CLng(Val(NumberText))
                For m = 0 To 8
                    HexString &= Hexes(m)
                Next m
                ' Compares two numbers: the nine shifted digits read as one hex number, and a hex
                ' number built from the Letters indexes of Parts 0 to 2; their difference must be
                ' a multiple of Divisor.
                If (Val(HexString) - BaseValue) Mod Divisor = 0 Then
                    Result = True
                Else
                    Result = False
                End If
                If Parts(3) <> Letters.Substring(Values(12), 1) Then Result = False
                If Parts(4) <> Letters.Substring(Values(13), 1) Then Result = False
                If Parts(5) <> Letters.Substring(Values(14), 1) Then Result = False
                If Parts(6) <> Letters.Substring(Values(15), 1) Then Result = False
            Catch ex As Exception
                Result = False
            End Try
        Else
            Result = False
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Rebuilds colLiEntry for the running product, chosen by its product name: each product code
    ''' of that edition gets one slot, holding the stored license string when both IsEntry and
    ''' IsLicensekey accept it and an empty string otherwise, so the slot order stays fixed. The
    ''' remove-license menu item is enabled only when at least one slot is filled; an unrecognised
    ''' product name leaves the collection empty.
    ''' </summary>
    Public Sub EntryCollection()
        Dim EntryCount As Integer = 0
        colLiEntry.Clear()

        With My.Settings
            Dim ProductName As String = My.Application.Info.ProductName
            Select Case ProductName
                Case "Desk Top Harmony 2"
                    ' And, unlike AndAlso, evaluates both sides, so IsLicensekey runs even when
                    ' IsEntry is False.
                    If IsEntry("STD1") And IsLicensekey(.Vol1STDLicense) Then
                        colLiEntry.Add(.Vol1STDLicense)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("PRO1") And IsLicensekey(.Vol1PROLicense) Then
                        colLiEntry.Add(.Vol1PROLicense)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("EX1") And IsLicensekey(.Vol1EXLicense) Then
                        colLiEntry.Add(.Vol1EXLicense)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("STD2") And IsLicensekey(.Vol2STDLicense) Then
                        colLiEntry.Add(.Vol2STDLicense)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("PRO2") And IsLicensekey(.Vol2PROLicense) Then
                        colLiEntry.Add(.Vol2PROLicense)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("EX2") And IsLicensekey(.Vol2EXLicense) Then
                        colLiEntry.Add(.Vol2EXLicense)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("PRO3") And IsLicensekey(.Vol3PROLicense) Then
                        colLiEntry.Add(.Vol3PROLicense)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                Case "Desk Top Harmony CE"
                    If IsEntry("CEL1") And IsLicensekey(.CEL01License) Then
                        colLiEntry.Add(.CEL01License)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("CEL2") And IsLicensekey(.CEL02License) Then
                        colLiEntry.Add(.CEL02License)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("CE01") And IsLicensekey(.CE01License) Then
                        colLiEntry.Add(.CE01License)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("CE02") And IsLicensekey(.CE02License) Then
                        colLiEntry.Add(.CE02License)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("CE03") And IsLicensekey(.CE03License) Then
                        colLiEntry.Add(.CE03License)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                Case "Desk Top Harmony LE"
                    If IsEntry("PL01") And IsLicensekey(.PL01License) Then
                        colLiEntry.Add(.PL01License)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("LE01") And IsLicensekey(.LE01License) Then
                        colLiEntry.Add(.LE01License)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("LE02") And IsLicensekey(.LE02License) Then
                        colLiEntry.Add(.LE02License)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
                    If IsEntry("LE03") And IsLicensekey(.LE03License) Then
                        colLiEntry.Add(.LE03License)
                        EntryCount += 1
                    Else
                        colLiEntry.Add("")
                    End If
            End Select

            If EntryCount > 0 Then
                My.Forms.frmBase.RemoveLicenseToolStripMenuItem.Enabled = True
            Else
                My.Forms.frmBase.RemoveLicenseToolStripMenuItem.Enabled = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks one product's stored entry setting: it is decoded with Encryption and accepted only
    ''' when the decoded text is longer than 8 characters, starts with that product's
    ''' eight-character constant, and continues with exactly this machine's volume serial number
    ''' reduced to uppercase letters and digits. An empty setting or an unknown product code gives
    ''' False.
    ''' </summary>
    Public Function IsEntry(ByVal Product As String) As Boolean
        Dim Result As Boolean
        Dim Decoded As String
        Dim SerialNumber As String

        With My.Settings
            ' The serial number is read before the product code is looked at, so any failure while
            ' reading it reaches the caller even for an unknown code.
            SerialNumber = CleanUpText(VolumeSerialNumber(), True)
            Select Case Product
                Case "STD1"
                    If .Vol1STDEntry <> "" Then
                        Decoded = Encryption(.Vol1STDEntry, True)
                        ' Requiring more than 8 characters gives Substring(8) at least one
                        ' character; the first eight are compared with the constant and the whole
                        ' remainder with the serial number.
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = V1ST And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "PRO1"
                    If .Vol1PROEntry <> "" Then
                        Decoded = Encryption(.Vol1PROEntry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = V1PR And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "EX1"
                    If .Vol1EXEntry <> "" Then
                        Decoded = Encryption(.Vol1EXEntry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = V1EX And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "STD2"
                    If .Vol2STDEntry <> "" Then
                        Decoded = Encryption(.Vol2STDEntry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = V2SD And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "PRO2"
                    If .Vol2PROEntry <> "" Then
                        Decoded = Encryption(.Vol2PROEntry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = V2PR And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "EX2"
                    If .Vol2EXEntry <> "" Then
                        Decoded = Encryption(.Vol2EXEntry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = V2EX And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "PRO3"
                    If .Vol3PROEntry <> "" Then
                        Decoded = Encryption(.Vol3PROEntry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = V3PR And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "CEL1"
                    If .CEL01Entry <> "" Then
                        Decoded = Encryption(.CEL01Entry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = CEL1 And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "CEL2"
                    If .CEL02Entry <> "" Then
                        Decoded = Encryption(.CEL02Entry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = CEL2 And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "CE01"
                    If .CE01Entry <> "" Then
                        Decoded = Encryption(.CE01Entry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = CE01 And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "CE02"
                    If .CE02Entry <> "" Then
                        Decoded = Encryption(.CE02Entry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = CE02 And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "CE03"
                    If .CE03Entry <> "" Then
                        Decoded = Encryption(.CE03Entry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = CE03 And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "PL01"
                    If .PL01Entry <> "" Then
                        Decoded = Encryption(.PL01Entry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = PL01 And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "LE01"
                    If .LE01Entry <> "" Then
                        Decoded = Encryption(.LE01Entry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = LE01 And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "LE02"
                    If .LE02Entry <> "" Then
                        Decoded = Encryption(.LE02Entry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = LE02 And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
                Case "LE03"
                    If .LE03Entry <> "" Then
                        Decoded = Encryption(.LE03Entry, True)
                        If Decoded.Length > 8 Then
                            If Decoded.Substring(0, 8) = LE03 And Decoded.Substring(8) = SerialNumber Then Result = True
                        End If
                    End If
            End Select
        End With

        Return Result
    End Function

    ''' <summary>
    ''' True when ScoreID is non-empty and equals the saved user ID; one reserved ID additionally
    ''' requires fIndicator's btnMore to be visible.
    ''' </summary>
    Public Function CreatorsID(ByVal ScoreID As String) As Boolean
        If ScoreID <> "" AndAlso My.Settings.UserID = ScoreID Then
            If ScoreID = "Vendor Music Inc." Then
                If fIndicator.btnMore.Visible Then Return True
                Return False
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Keeps IsEdit and the title's trailing asterisk in step. Marking adds the asterisk once, and
    ''' not at all for the score whose ID equals TitleID; clearing removes the title's last
    ''' character unconditionally, so the title text must not be replaced while IsEdit is True.
    ''' </summary>
    Public Sub SetEdit(ByVal Edit As Boolean)
        Dim Title As String = My.Forms.frmBase.lblTitle.Text

        If Edit Then
            If Not IsEdit Then
                If Score.ID <> TitleID Then
                    My.Forms.frmBase.lblTitle.Text = Title & "*"
                    IsEdit = True
                End If
            End If
        Else
            If IsEdit Then
                My.Forms.frmBase.lblTitle.Text = Title.Substring(0, Title.Length - 1)
                IsEdit = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Serial number of the logical disk the program starts from, read through WMI
    ''' Win32_LogicalDisk. DeviceID is the drive name without its trailing "\", e.g. "C:" (on Linux the mount point, "/").
    ''' Returns Nothing when the property is missing.
    ''' </summary>
    Public Function VolumeSerialNumber() As String
        Dim Drive As New System.IO.DriveInfo(Application.StartupPath)
        Dim Disk As System.Management.ManagementObject
        Dim DriveName As String = Drive.Name.TrimEnd("\"c)
        Dim Query As String = "Win32_LogicalDisk.DeviceID=""" & DriveName & """"
        Disk = New System.Management.ManagementObject(Query)
        Dim Prop As System.Management.PropertyData

        For Each Prop In Disk.Properties
            If Prop.Name = "VolumeSerialNumber" Then Return Prop.Value.ToString()
        Next Prop

        Return Nothing
    End Function

    ''' <summary>
    ''' Keeps only ASCII digits and letters (codes 48 to 57, 65 to 90 and 97 to 122) and optionally
    ''' upper-cases the result, so "1a2b-3C4d" with ToUpper gives "1A2B3C4D". And binds tighter than
    ''' Or, so the test reads as three separate ranges.
    ''' </summary>
    Public Function CleanUpText(ByVal Text As String, ByVal ToUpper As Boolean) As String
        Dim TextLength As Short = Text.Length
        Dim Result As String = ""
        Dim Code As Integer
        Dim i As Integer

        For i = 0 To TextLength - 1
            Code = Asc(Text.Substring(i, 1))
            If Code >= 48 And Code <= 57 Or Code >= 65 And Code <= 90 Or Code >= 97 And Code <= 122 Then Result &= Text.Substring(i, 1)
        Next i

        If ToUpper Then Result = Result.ToUpper()
        Return Result
    End Function

    ''' <summary>
    ''' Encodes a text of digits and letters, or decodes it back. Encoding upper-cases the input and
    ''' writes each character as the Table entry at its value (digits 0 to 9, letters 10 to 35) plus
    ''' the number of times it occurred before; a repeat is preceded by one of six marker letters
    ''' giving that count, capped at 6, and the whole result is reordered by Shuffle. Decoding
    ''' undoes Shuffle, lets each marker set the shift for the next character, and subtracts that
    ''' shift.
    ''' </summary>
    Public Function Encryption(ByVal Code As String, ByVal IsDecipherment As Boolean) As String
        Dim Table As String
        Dim Result As String = ""
        Dim Work As String = ""
        Dim CodeLength As Short
        Dim Shift As Short
        Dim i As Integer
        Dim j As Integer
        Dim Position As Short
        Dim Letter As String
        Dim Used As Collection
        Dim Count As Short

        Table = "InLeOdKrEaDgAhWtYiBoTpMlUySsPwNmGvRuHbVkCzFxJqQjXfZc"

        If IsDecipherment Then
            ' Shuffle is undone first because encoding applies it last.
            Code = Shuffle(Code, True)
            CodeLength = Code.Length
            Shift = 0
            For i = 0 To CodeLength - 1
                Letter = Code.Substring(i, 1)
                Position = 0
                ' A marker sets the shift for the next character only; the shift is reset to 0
                ' once that character is decoded.
                Select Case Letter
                    Case "c"
                        Shift = 1
                    Case "Z"
                        Shift = 2
                    Case "f"
                        Shift = 3
                    Case "X"
                        Shift = 4
                    Case "j"
                        Shift = 5
                    Case "Q"
                        Shift = 6
                    Case Else
                        For j = 0 To Table.Length - 1
                            If Letter = Table.Substring(j, 1) Then
                                Position = j
                                Exit For
                            End If
                        Next j
                        Position -= Shift
                        Shift = 0
                        ' Values below 10 become digits and the rest become letters through
                        ' Chr(Position + 55), so 10 becomes A and 35 becomes Z.
                        If Position < 10 Then
                            Work &= CStr(Position)
                        Else
                            Work &= CStr(Chr(Position + 55))
                        End If
                End Select
            Next i
            Result = Work
        Else
            CodeLength = Code.Length
            Used = New Collection
            Count = 0
            ' Upper-casing first makes encoding ignore the case of the input.
            Code = Code.ToUpper()
            For i = 0 To CodeLength - 1
                Letter = Code.Substring(i, 1)
                ' Count is how many times this character has already been encoded: for "AA" the
                ' first A is written as Table entry 10, and the second as the count-1 marker
                ' followed by entry 11.
                Count = 0
                For j = 1 To Used.Count
                    If Used(j) = Letter Then Count += 1
                Next j
                Select Case Count
                    Case 1
                        Work &= "c"
                    Case 2
                        Work &= "Z"
                    Case 3
                        Work &= "f"
                    Case 4
                        Work &= "X"
                    Case 5
                        Work &= "j"
                    Case Is > 5
                        Work &= "Q"
                        Count = 6
                End Select
                ' A character whose index falls outside Table makes Substring throw; that
                ' character is then dropped and not recorded in Used.
                Try
                    If IsNumeric(Letter) Then
                        Work &= Table.Substring(CInt(CDbl(Letter) + Count), 1)
                    Else
                        Work &= Table.Substring(Asc(Letter) - 55 + Count, 1)
                    End If
                    Used.Add(Letter)
                Catch ex As Exception
                End Try
            Next i
            Result = Shuffle(Work, False)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Reorders a code as a reversible interleave around its first six characters. Forward (IsReset
    ''' False) splits off the first six, then alternately takes the last remaining character of each
    ''' part, so "ABCDEFGHIJ" becomes "FJEIDHCGBA". Reset reads characters alternately into two
    ''' parts, prepending each one, until six and Length - 6 are collected, which turns "FJEIDHCGBA"
    ''' back into "ABCDEFGHIJ".
    ''' </summary>
    Private Function Shuffle(ByVal Code As String, ByVal IsReset As Boolean) As String
        Dim FrontCount As Short
        Dim BackCount As Short
        Dim Pos As Short
        Dim CodeLength As Short
        Dim Result As String
        Dim Shuffled As String = ""
        Dim Front As String
        Dim FrontLength As Short
        Dim Back As String
        Dim BackLength As Short
        Dim FrontPart As String
        Dim FrontPartLength As Short
        Dim BackPart As String
        Dim BackPartLength As Short

        CodeLength = Code.Length
        Result = ""
        Pos = 0

        If IsReset Then
            Front = ""
            Back = ""
            FrontLength = 6
            BackLength = CodeLength - 6
            Do While Pos < CodeLength
                ' Each part takes the next character in turn while it still has room, mirroring
                ' the forward order in which the shorter part runs out first.
                If FrontLength > FrontCount Then
                    Pos += 1
                    Front = Code.Substring(Pos - 1, 1) & Front
                    FrontCount += 1
                End If
                If BackLength > BackCount Then
                    Pos += 1
                    Back = Code.Substring(Pos - 1, 1) & Back
                    BackCount += 1
                End If
            Loop
            Result = Front & Back
        Else
            ' Forward shuffling needs at least six characters, since Substring(0, 6) throws on a
            ' shorter code.
            FrontPart = Code.Substring(0, 6)
            BackPart = Code.Substring(6)
            FrontPartLength = FrontPart.Length
            BackPartLength = BackPart.Length
            ' Pos runs to the full length, so both parts are used up; steps beyond a part's length
            ' add nothing.
            Do While Pos < CodeLength
                Pos += 1
                If FrontPartLength >= Pos Then Result &= FrontPart.Substring(FrontPartLength - Pos, 1)
                If BackPartLength >= Pos Then Result &= BackPart.Substring(BackPartLength - Pos, 1)
            Loop
        End If

        Shuffled = Result
        Return Shuffled
    End Function

    Public Structure AreaNotes
        Public colAreaNotes As Collection
    End Structure

    Public Structure ChordLabelPropaty
        Public Area As Integer
        Public ChordIndex As Integer
        Public Enabled As Boolean
        Public Locked As Integer
        Public Steps As Integer
        Public Tag As Integer
        Public Text As String
        Public HalfCadence As Boolean
        Public Int As Integer
        Public Str As String
        Public Sng As Single
        Public Bol As Boolean
    End Structure

    ''' <summary>
    ''' Matches GetScoreY's point numbers: TopG is the upper staff's top line at 100, TopF its
    ''' bottom line at 132, LowG the lower staff's top line at 188 and LowF its bottom line at 220,
    ''' before the row offset and the 1 px shift.
    ''' </summary>
    Public Enum GetPoint As Integer
        TopG = 1
        TopF = 2
        LowG = 3
        LowF = 4
    End Enum

    ''' <summary>
    ''' Score settings read throughout the module: Tonality and IsMinor are per-area arrays indexed
    ''' by area number, the Range fields are per-voice pitch bounds used by GetPosition and
    ''' BadPosition, and TimeSignature_Upper * Resolution is the number of slots per bar.
    ''' </summary>
    Public Structure ScorePreset
        Public Advice As String
        Public Answer As Short
        Public AreaCount As Integer
        Public Bars As Integer
        Public ChordAssistant As Short
        Public Copyright As String
        Public CorrectionLevel As Short
        Public ExLevel As Short
        Public FileName As String
        Public FilePath As String
        Public Height As Integer
        Public ID As String
        Public Instruments As Short
        Public IsBase() As Boolean
        Public IsExercises As Boolean
        Public IsMinor() As Boolean
        Public IsSample As Boolean
        Public MaximumNote As Short
        Public Parent As String
        Public RangeSopH As Short
        Public RangeSopL As Short
        Public RangeAltH As Short
        Public RangeAltL As Short
        Public RangeTnrH As Short
        Public RangeTnrL As Short
        Public RangeBasH As Short
        Public RangeBasL As Short
        Public Resolution As Short
        Public Tempo As Short
        Public TimeSignature_Upper As Short
        Public TimeSignature_Lower As Short
        Public Title As String
        Public Tonality() As Short
        Public StepCount As Short
        Public StepWidth As Integer
        Public Width As Integer
        Public EntryValue As Short
        Public Short2 As Short
        Public IntBoolean1 As Integer
        Public Int2 As Integer
        Public Sing1 As Single
        Public Sing2 As Single
        Public CommentURL As String
        Public CreatorCopyright As String
        Public UnLock As Boolean
        Public Bol2 As Boolean
    End Structure

    Public Structure ScorePresetPlus
        Public ChangeKey As Boolean
        Public NotHarmony As Boolean
        Public MoreModulate As Boolean
        Public DisplayHalf As Boolean
        Public InternalChange As Boolean
    End Structure

    Public Structure UserPreset
        Public AppVersion() As Short
        Public Copyright As String
        Public CorrectLevel As Short
        Public ChordAssist As Short
        Public FileNumberDefault As Integer
        Public Language As Short
        Public LanguageDisplay As Short
        Public LanguageMusical As Short
        Public FileNameBefore As String
        Public FixLength As Boolean
        Public GuidePath As String
        Public LicenseString As String
        Public OpenFilePath As String
        Public RangeSopH As Short
        Public RangeSopL As Short
        Public RangeAltH As Short
        Public RangeAltL As Short
        Public RangeTnrH As Short
        Public RangeTnrL As Short
        Public RangeBasH As Short
        Public RangeBasL As Short
        Public SaveFilePath As String
        Public WorkFolder As String
        Public IntBoolean1 As Integer
        Public Int2 As Integer
        Public Sing1 As Single
        Public Sing2 As Single
        Public StrBoolean1 As String
        Public StrBoolean2 As String
        Public Text3 As String
        Public TextID As String
        Public NoStartUp As Boolean
        Public FileOpened As Boolean
        Public NoHowToDisplay As Boolean
        Public ReadOnlySave As Boolean
    End Structure

    Public Structure UserPresetPlus
        Public UpDownKeyPitch As Boolean
        Public DisplayChord As Boolean
        Public KeyMoveV As Boolean
        Public KeyMoveVnew As Boolean
        Public KeyKeepVoice As Boolean
        Public Bola As Boolean
        Public Bolb As Boolean
        Public Bolc As Boolean
        Public Bold As Boolean
        Public HidePrintChordName As Boolean
        Public HidePrintChordSymbol As Boolean
        Public w35Note As Boolean
        Public OverInterval As Boolean
        Public Chord6to1 As Boolean
        Public Limit56Down As Boolean
        Public CrossNote As Boolean
        Public Bol8 As Boolean
        Public Bol9 As Boolean
        Public Bol10 As Boolean
        Public Bol11 As Boolean
        Public Bol12 As Boolean
        Public Bol13 As Boolean
        Public Bol14 As Boolean
        Public Bol15 As Boolean
        Public Bol16 As Boolean
        Public MonitorOn As Boolean
    End Structure

End Module

''' <summary>Voice numbers less one: FixVoicesAll compares Voice - 1 with these.</summary>
Public Enum eVoice
    Bass = 0
    Tenor = 1
    Alto = 2
    Soprano = 3
End Enum

''' <summary>Key signature of a score: none is C major / A minor, no accidentals.</summary>
Public Enum eTonality
    none = 0
End Enum
