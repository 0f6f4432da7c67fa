' Builds a printable score preview and prints it. The layout pass draws each page as a bitmap
' shown in its own PictureBox, notes, accidentals, ties and chord labels from the shared score
' collections are then drawn onto those bitmaps, and the print handler sends the bitmaps to the
' printer one page at a time. Page_Create drives every rebuild. It first calls New_Score, which
' reads paper size and margins through PaperSize and Score_Size, splits bars into systems and
' systems into pages, and fills NPositionX, NPositionY and aryAreaCanvas with each area's position
' and page; all later drawing reads those arrays, so New_Score must run first. In education mode
' each system carries a second staff pair EduHeight lower, where locked notes and their
' accidentals are repeated. The vertical helpers take page-local system numbers, because every
' page starts its first system at the same top offset.
Imports System.Collections.ObjectModel
Imports System.Math

Public Class frmPrintPreview
#Region " Declare "
    ''' <summary>
    ''' One bitmap per page, indexed 0 to PrintPage; each becomes its PictureBox's BackgroundImage,
    ''' which PrintDocument1_PrintPage sends to the printer.
    ''' </summary>
    Private FlagPrint() As System.Drawing.Bitmap
    ''' <summary>
    ''' Graphics bound to the FlagPrint bitmap with the same index; all drawing for a page goes
    ''' through this entry, and FormClosing disposes both arrays together.
    ''' </summary>
    Private PrintGrafic() As System.Drawing.Graphics
    ''' <summary>
    ''' X of each time slot, indexed by page-local system, bar within the system and slot within the
    ''' bar; it is re-created for every page, so after a layout pass it holds only the last page's
    ''' values.
    ''' </summary>
    Private PNotesPositionX(,,) As Single = New Single(0, 0, 0) {}
    ''' <summary>
    ''' Per page-local system, a Y 16 pixels below that system's barline bottom; re-created per page
    ''' like PNotesPositionX.
    ''' </summary>
    Private PNotesPositionY() As Single
    ''' <summary>
    ''' Barline endpoints per bar: row k holds the top end (columns 1 and 2) and the bottom end
    ''' (columns 3 and 4) of the barline that closes bar k; column 0 is not written.
    ''' </summary>
    Private PArrayVirticalLine(,) As Single = New Single(0, 0) {}
    ''' <summary>
    ''' X of each area (one time slot), numbered from 1 across the whole score and filled by the
    ''' layout pass.
    ''' </summary>
    Private NPositionX() As Single
    ''' <summary>
    ''' Y of each area, 16 pixels above the top treble line of its system; this is a page-local
    ''' coordinate, so aryAreaCanvas is needed to know which page it is on.
    ''' </summary>
    Private NPositionY() As Single
    ''' <summary>
    ''' Bar width of each page-local system on the page being laid out.
    ''' </summary>
    Private PBarWidth() As Single
    ''' <summary>
    ''' Bars per system for the Score_Initialize layout; New_Score keeps its own local barsForStep
    ''' instead.
    ''' </summary>
    Private PBarsForStep() As Short
    Private PScoreBrush As System.Drawing.Brush
    ''' <summary>
    ''' Staff line right end minus 20; Draw_Tie treats PStepWidth + 20 as the edge where a tie
    ''' running into the next system is cut.
    ''' </summary>
    Private PStepWidth As Integer
    ''' <summary>
    ''' Slot width. It starts as the value typed in the width box and is replaced for each system
    ''' during layout, so after a layout pass it holds the last system's value.
    ''' </summary>
    Private PNoteWidth As Single
    ''' <summary>
    ''' Index of the last page, so the page count is PrintPage + 1.
    ''' </summary>
    Private PrintPage As Short
    ''' <summary>
    ''' Number of systems in the whole score.
    ''' </summary>
    Private PStepCount As Short
    ''' <summary>
    ''' Margins in layout pixels: the page setup margins plus the fixed offsets Score_Size adds.
    ''' </summary>
    Private PLeftMargin, PRightMargin, PTopMargin As Single
    Private PBottomMargin As Single
    Private PScoreLeftMargin As Integer = 0
    ''' <summary>
    ''' Padding above a system's first staff; PStepBottom below is the padding under its last staff.
    ''' Together with 64 and PClefInterval they make one staff pair's height.
    ''' </summary>
    Private PStepTop As Integer
    Private PStepBottom As Integer
    Private PLandscape As Boolean = False
    ''' <summary>
    ''' Vertical distance from a system's upper staff pair to its education copy; New_Score sets it
    ''' only in education mode, where it equals the full staff pair height.
    ''' </summary>
    Private EduHeight As Integer
    ''' <summary>
    ''' Header and Footer are heights in layout pixels converted from the millimetre values in the
    ''' toolbar boxes.
    ''' </summary>
    Private Header As Single
    Private Footer As Single
    ''' <summary>
    ''' Distance between adjacent staff lines; one staff position step is half of it, 4 pixels.
    ''' </summary>
    Private Const PLineInterval As Single = 8.0!
    ''' <summary>
    ''' Gap between the bottom treble line and the top bass line: 7 × 8 = 56.
    ''' </summary>
    Private Const PClefInterval As Single = 7 * PLineInterval  '56
    ''' <summary>
    ''' Gap between systems in the Score_Initialize layout and its two-argument helpers only.
    ''' </summary>
    Private PScoreInterval As Single
    ''' <summary>
    ''' Width reserved for a clef; Draw_Tie also uses it as the height of the tie ellipse.
    ''' </summary>
    Private Const PClefWidth As Single = 30
    ''' <summary>
    ''' Horizontal step per key-signature accidental; also the base of the rest lines.
    ''' </summary>
    Private Const PHalfWidth As Single = 7
    Private Const PTimeSigWidth As Single = 10.0!
    ''' <summary>
    ''' Note and rest symbols are drawn as strings in these glyph fonts, so the string passed in
    ''' chooses the symbol.
    ''' </summary>
    Private fNote As New System.Drawing.Font("mfont3", 42)
    Private fRest As New System.Drawing.Font("mfont31", 22)
    Private Const NoteAdjustY As Single = 1.0!
    Private Const ScoreY_Adjust As Single = 2.0!
    ''' <summary>
    ''' Half length of a ledger line: SubLine draws from X − 9 to X + 8.
    ''' </summary>
    Private Const HalfAdjustX As Short = 8
    Private Const HalfAdjustY As Short = 1
    ''' <summary>
    ''' True when the form's Tag is nonzero at load; selects the education layout for every rebuild.
    ''' </summary>
    Private IsEducate As Boolean
    ''' <summary>
    ''' Scratch record filled once per note in Page_Create; PrintNotes is a Structure, so each Add
    ''' to colPNotes stores its own copy and reusing this field is harmless.
    ''' </summary>
    Private pNotes As PrintNotes
    '印刷単位ユーザー定数------------------------------------------------------ 
    '教育版   
    Private Const A4w = 826
    ''' <summary>
    ''' Paper sizes in layout pixels: A4 and B4 at normal scale here, and the reduced set below used
    ''' when the reduction button is checked; PaperSize derives A3, A5 and B5 from these.
    ''' </summary>
    Private Const A4h = 1168
    Private Const B4w = 1010
    Private Const B4h = 1432
    '必要版   
    Private Const A4wx = 700
    Private Const A4hx = 1000
    Private Const B4wx = 850
    Private Const B4hx = 1230

    ''' <summary>
    ''' Printed position of one note, kept in colPNotes in colNotes order so Draw_Tie can look notes
    ''' up by their note index.
    ''' </summary>
    Private Structure PrintNotes
        Dim Area As Integer
        Dim Bar As Integer
        Dim Enabled As Boolean
        Dim LocationX As Single
        Dim LocationY As Single
        Dim Steps As Short
        Dim Voice As Short
    End Structure
    ''' <summary>
    ''' One PrintNotes per note, 1-based, refilled on each rebuild.
    ''' </summary>
    Private colPNotes As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' One PictureBox per page, 1-based, so page cImg is item cImg + 1.
    ''' </summary>
    Private colPicPrint As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Page index (0-based) of each area, filled by the layout pass alongside NPositionX and
    ''' NPositionY.
    ''' </summary>
    Private aryAreaCanvas() As Short

#End Region
#Region " Function "
    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        ' Static, so it survives between clicks: a second click while the dialog or print job is
        ' still running returns at once, and it clears only after Print returns.
        Static Locked As Boolean
        'ボタンの重複処理防止 
        If Locked Then
            Exit Sub
        Else
            Locked = True
        End If
        With PrintDialog1
            .Document.DefaultPageSettings.Color = False
            .Document.DefaultPageSettings.PrinterSettings.FromPage = 1
            ' Offers all built pages as the default range; PrintDocument1_PrintPage reads FromPage
            ' and ToPage back from the printer settings.
            .Document.DefaultPageSettings.PrinterSettings.ToPage = colPicPrint.Count

            'ユーザーにファイルへの印刷を許可しない場合 
            .AllowPrintToFile = False
            'ページ範囲を指定可能にする場合 
            .AllowSomePages = True
            .Document.DocumentName = frmBase.lblTitle.Text
            'PrintDialogにPrintDocument1をセット 
            .Document = PrintDocument1
            'ダイアログを表示 
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                'PrintDocument1.Print()を実行して印刷を開始する 
                PrintDocument1.Print()
            End If
            Locked = False
        End With
    End Sub

    Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加

    End Sub
#Region " Create new score in preview "
    ''' <summary>
    ''' Finds the 1-based page-local system containing Y, counting each education system as two
    ''' staff pairs, so a Y on the lower copy maps to its own system. The local EduHeight shadows
    ''' the field and equals one staff pair height P, giving the bound PTopMargin + Header + 2P·s −
    ''' PStepBottom; with P = 202, PStepBottom 56 and top offset T, Y = T + 300 returns 1 since
    ''' system 1's bound is T + 348. Falls through to 0 when Y lies below every system.
    ''' </summary>
    Private Function GetStepsEducate(ByVal Y As Single) As Short
        Dim StepCount As Integer
        Dim PPaddingTopStep As Int32
        Dim EduHeight As Int32
        PPaddingTopStep = PStepBottom + PStepTop + PClefInterval + 64
        EduHeight = PPaddingTopStep

        For StepCount = 1 To PStepCount
            If Y < PTopMargin + Header + (PPaddingTopStep + EduHeight) * StepCount - PStepBottom Then
                Return StepCount
            End If
        Next
    End Function
    ''' <summary>
    ''' Page-local system search for New_Score's layout. Without Educate the bound for system s is
    ''' PTopMargin + Header + P·s − PStepBottom: with P = 232 and top offset T, Y = T + 300 fails
    ''' system 1 (T + 176) and returns 2 (T + 408). With Educate the bound becomes P·(2s − 1) −
    ''' PStepBottom, ending at the upper pair, so a Y on system s's copy returns s + 1; that is why
    ''' copies go through GetStepsEducate. Falls through to 0 past the last system.
    ''' </summary>
    Private Function GetSteps(ByVal Y As Single, ByVal Educate As Boolean) As Short
        Dim PPaddingTopStep As Int32
        Dim EduHeight As Int32 = 0
        Dim StepCount As Integer
        PPaddingTopStep = PStepBottom + PStepTop + PClefInterval + 64
        For StepCount = 1 To PStepCount
            If Educate Then EduHeight = PPaddingTopStep * (StepCount - 1)
            If Y < PTopMargin + Header + PPaddingTopStep * StepCount + EduHeight - PStepBottom Then
                Return StepCount
            End If
        Next
    End Function

    ''' <summary>
    ''' Score_Initialize version: systems are PClefInterval + 64 + PScoreInterval apart and start
    ''' PScoreInterval/2 below the header, so the bound for system s works out to the middle of the
    ''' gap below it.
    ''' </summary>
    Private Function GetSteps(ByVal Y As Single) As Short
        Dim StepCount As Integer
        For StepCount = 1 To PStepCount
            If Y < PTopMargin + Header + PScoreInterval / 2 + (PClefInterval + 64 + PScoreInterval) * StepCount - PScoreInterval / 2 Then
                Return StepCount
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the horizontal centre of the control in Module1.collblPos whose Tag equals
    ''' AreaNumber, using late binding; returns 0 when none matches.
    ''' </summary>
    Private Function NotesAreaX(ByVal AreaNumber As Integer) As Single
        Dim obj As Object
        For Each obj In Module1.collblPos
            If obj.Tag = AreaNumber Then
                Return obj.Left + obj.Width / 2
            End If
        Next
    End Function

    ''' <summary>
    ''' Finds the area's system by probing 64 below NPositionY(Area), which is 48 below the top
    ''' treble line and so inside the gap between the two staves, then converts the staff position
    ''' to Y within that system.
    ''' </summary>
    Private Function NotesAreaY(ByVal Area As Integer, ByVal Position As Integer, ByVal Educate As Boolean) As Single
        Dim Base As Integer
        Base = NPositionY(Area) + 64
        Return PositionY(Position, GetSteps(Base, Educate), Educate)
    End Function

    ''' <summary>
    ''' Same as above for the Score_Initialize spacing.
    ''' </summary>
    Private Function NotesAreaY(ByVal Area As Integer, ByVal Position As Integer) As Single
        Dim Base As Integer
        Base = NPositionY(Area) + 64
        Return PositionY(Position, GetSteps(Base))
    End Function

    ''' <summary>
    ''' Y of a staff reference point on the education copy of system StepCount. Because EduHeight
    ''' equals PPaddingTopStep in education mode, the result is GetScoreY(GetPoint, StepCount, True)
    ''' plus one staff pair height, the same point on the lower pair. GetPoint values other than 1
    ''' to 4 return 0.
    ''' </summary>
    Private Function GetScoreYEducate(ByVal GetPoint As Short, ByVal StepCount As Short) As Single
        Dim EduSpace As Int32
        Dim ScoreY As Single
        Dim PPaddingTopStep As Int32
        PPaddingTopStep = PStepBottom + PStepTop + PClefInterval + 64
        EduSpace = EduHeight
        Select Case GetPoint
            Case 1
                ScoreY = PTopMargin + Header + StepCount * PPaddingTopStep + PStepTop + EduSpace * (StepCount - 1) + ScoreY_Adjust
            Case 2
                ScoreY = PTopMargin + Header + StepCount * PPaddingTopStep + PStepTop + 32 + EduSpace * (StepCount - 1) + ScoreY_Adjust
            Case 3
                ScoreY = PTopMargin + Header + StepCount * PPaddingTopStep + PStepTop + 32 + PClefInterval + EduSpace * (StepCount - 1) + ScoreY_Adjust + NoteAdjustY
            Case 4
                ScoreY = PTopMargin + Header + StepCount * PPaddingTopStep + PStepTop + 64 + PClefInterval + EduSpace * (StepCount - 1) + ScoreY_Adjust + NoteAdjustY
        End Select
        Return ScoreY
    End Function

    Private Function GetScoreY(ByVal GetPoint As Short, ByVal StepCount As Short, ByVal Educate As Boolean) As Single
        Dim EduSpace As Int32 = 0
        Dim ScoreY As Single
        Dim PPaddingTopStep As Int32
        PPaddingTopStep = PStepBottom + PStepTop + PClefInterval + 64
        If Educate Then EduSpace = EduHeight * (StepCount - 1)
        Select Case GetPoint
            Case 1
                ScoreY = PTopMargin + Header + PStepTop + ((StepCount - 1) * PPaddingTopStep) + EduSpace + ScoreY_Adjust
            Case 2
                ScoreY = PTopMargin + Header + PStepTop + 32 + ((StepCount - 1) * PPaddingTopStep) + EduSpace + ScoreY_Adjust
            Case 3
                ScoreY = PTopMargin + Header + PStepTop + 32 + PClefInterval + ((StepCount - 1) * PPaddingTopStep) + EduSpace + ScoreY_Adjust + NoteAdjustY
            Case 4
                ScoreY = PTopMargin + Header + PStepTop + 64 + PClefInterval + ((StepCount - 1) * PPaddingTopStep) + EduSpace + ScoreY_Adjust + NoteAdjustY
        End Select
        Return ScoreY
    End Function

    ''' <summary>
    ''' Same four points for the Score_Initialize spacing, where system s's top line lies
    ''' PScoreInterval/2 + (s − 1)·(PClefInterval + 64 + PScoreInterval) below the header.
    ''' </summary>
    Private Function GetScoreY(ByVal GetPoint As Short, ByVal StepCount As Short) As Single
        Dim ScoreY As Single
        Select Case GetPoint
            Case 1
                ScoreY = PTopMargin + Header + PScoreInterval / 2 + ((StepCount - 1) * (PClefInterval + 64 + PScoreInterval)) + ScoreY_Adjust
            Case 2
                ScoreY = PTopMargin + Header + PScoreInterval / 2 + 32 + ((StepCount - 1) * (PClefInterval + 64 + PScoreInterval)) + ScoreY_Adjust
            Case 3
                ScoreY = PTopMargin + Header + PScoreInterval / 2 + 32 + PClefInterval + ((StepCount - 1) * (PClefInterval + 64 + PScoreInterval)) + ScoreY_Adjust + NoteAdjustY
            Case 4
                ScoreY = PTopMargin + Header + PScoreInterval / 2 + 64 + PClefInterval + ((StepCount - 1) * (PClefInterval + 64 + PScoreInterval)) + ScoreY_Adjust + NoteAdjustY
        End Select
        Return ScoreY
    End Function

    ''' <summary>
    ''' Converts a staff position to Y, 4 pixels per position. Positions 35 and up are measured from
    ''' the bottom treble line, where Position 41 sits; lower ones from the bottom bass line, where
    ''' Position 11 sits, and NoteAdjustY is subtracted to cancel the one GetScoreY adds for point
    ''' 4. Example: Position 45 is 16 pixels above the bottom treble line, and Position 7 is 16
    ''' pixels below the bottom bass line.
    ''' </summary>
    Private Function PositionY(ByVal Position As Short, ByVal Steps As Integer, ByVal Educate As Boolean) As Single
        If Position >= 35 Then 'in about staff
            Return GetScoreY(2, Steps, Educate) - ((Position - 41) * (PLineInterval / 2))
        Else
            Return GetScoreY(4, Steps, Educate) - ((Position - 11) * (PLineInterval / 2)) - NoteAdjustY
        End If
    End Function

    ''' <summary>
    ''' Same conversion for the Score_Initialize spacing.
    ''' </summary>
    Private Function PositionY(ByVal Position As Short, ByVal Steps As Integer) As Single
        If Position >= 35 Then 'in about staff
            Return GetScoreY(2, Steps) - ((Position - 41) * (PLineInterval / 2))
        Else
            Return GetScoreY(4, Steps) - ((Position - 11) * (PLineInterval / 2)) - NoteAdjustY
        End If
    End Function

    ''' <summary>
    ''' Draws a rest glyph anchored at (X, Y). For "u" a line is drawn first from X − 7 to X + 5
    ''' (PHalfWidth \ 3 is 2), ScoreY_Adjust above Y; for "i" a line from X − 9 to X + 6, two pixels
    ''' above Y.
    ''' </summary>
    Private Sub Rest_PaintFlag(ByVal RestName As String, ByVal X As Single, ByVal Y As Single, ByVal PicNum As Short)
        ' A zero-size rectangle is only an anchor, so the text is not clipped and its placement
        ' around the corner follows Module1.StringFormat; the two NoteAdjustY terms cancel,
        ' leaving the glyph at Y.
        Dim r As New System.Drawing.Rectangle(X, Y + NoteAdjustY - NoteAdjustY, 0, 0)
        Dim pn As New System.Drawing.Pen(System.Drawing.Color.Black, 1)
        Select Case RestName
            Case "u"
                PrintGrafic(PicNum).DrawLine(pn, X - PHalfWidth, Y - ScoreY_Adjust, X + PHalfWidth - PHalfWidth \ 3, Y - ScoreY_Adjust)
            Case "i"
                PrintGrafic(PicNum).DrawLine(pn, X - 9, Y - 2, X + 6, Y - 2)
        End Select
        PrintGrafic(PicNum).DrawString(RestName, fRest, System.Drawing.Brushes.Black, r, Module1.StringFormat)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Draws the note glyph named by NoteName in the note font, NoteAdjustY below Y, on page
    ''' PicNum.
    ''' </summary>
    Private Sub Note_PaintFlag(ByVal NoteName As String, ByVal X As Single, ByVal Y As Single, ByVal PicNum As Short)
        Dim r As New System.Drawing.Rectangle(X, Y + NoteAdjustY, 0, 0)
        PrintGrafic(PicNum).DrawString(NoteName, fNote, System.Drawing.Brushes.Black, r, Module1.StringFormat)
    End Sub

    ''' <summary>
    ''' Adds what is drawn beside a note glyph: augmentation dots when cNote.Dot for Index is
    ''' positive, then ledger lines. Educate tells SubLine whether Y lies on the education copy.
    ''' </summary>
    Private Sub Note_Paste(ByVal Index As Integer, ByVal X As Single, ByVal Y As Single, ByVal Canvas As System.Windows.Forms.PictureBox, ByVal PicNum As Short, ByVal Educate As Boolean)
        Dim NoteName As String = cNote.NotesName(Index)
        Dim DotCount As Short = cNote.Dot(Index)
        Dim AreaNum As Integer
        AreaNum = GetAreaNumber(Index)
        Dim Color As System.Drawing.Brush = Brushes.Black

        If DotCount > 0 Then
            Dot_Paint(Index, X, Y, DotCount, Canvas, Color, PicNum)
        End If
        SubLine(X, Y, Canvas, Index, PicNum, Educate)
    End Sub

    ''' <summary>
    ''' Draws Quantity dots both on the on-screen Canvas and on page PicNum. X starts PTimeSigWidth
    ''' right of the note, plus PClefWidth more for rests (PitchNumber 0), and Y rises 3 pixels for
    ''' odd positions.
    ''' </summary>
    Private Sub Dot_Paint(ByVal Index As Integer, ByVal X As Single, ByVal Y As Single, ByVal Quantity As Short, ByVal Canvas As System.Windows.Forms.PictureBox, ByVal Color As System.Drawing.Brush, ByVal PicNum As Short)
        Dim Grf As System.Drawing.Graphics
        Dim r As System.Drawing.Rectangle
        Dim i As Integer
        Grf = Canvas.CreateGraphics
        X = X + PTimeSigWidth
        Y = Y - (3 * (cNote.Position(Index) Mod 2))
        If cNote.PitchNumber(Index) = 0 Then
            X += PClefWidth
        End If

        For i = 1 To Quantity
            ' The offset accumulates across passes, so three dots land at X, X + 4 and X + 12.
            X = X + (4 * (i - 1))
            r = New System.Drawing.Rectangle(X, Y + NoteAdjustY, 0, 0)
            Grf.DrawString(".", fNote, Color, r, Module1.StringFormat)
            PrintGrafic(PicNum).DrawString(".", fNote, Color, r, Module1.StringFormat)
        Next
    End Sub

    ''' <summary>
    ''' Draws ledger lines for a pitched note; rests (PitchNumber 0) get none. The system and its
    ''' staff lines are found from Y: with Educate, Y lies on the education copy and the
    ''' Educate-specific helpers are used; otherwise the IsEducate variants measure against the
    ''' upper pair. Each line runs from X − 9 to X + 8, and the first one sits one interval beyond
    ''' the staff, Length (3) pixels higher.
    ''' </summary>
    Private Sub SubLine(ByVal X As Single, ByVal Y As Single, ByVal Sender As System.Windows.Forms.PictureBox, ByVal Index As Integer, ByVal PicNum As Short, ByVal Educate As Boolean)
        Dim Length As Single = 3.0!
        Dim Grf As System.Drawing.Graphics
        Dim i As Short
        Grf = Sender.CreateGraphics
        Dim CurPosition As Short = cNote.Position(Index)
        If cNote.PitchNumber(Index) > 0 Then
            Dim CurSteps As Integer
            Dim ScoreY1, ScoreY2, ScoreY3, ScoreY4, StartLineNumX, EndLineNumX As Single
            If Educate Then
                CurSteps = GetStepsEducate(Y)
                ScoreY1 = GetScoreYEducate(1, CurSteps)
                ScoreY2 = GetScoreYEducate(2, CurSteps)
                ScoreY3 = GetScoreYEducate(3, CurSteps)
                ScoreY4 = GetScoreYEducate(4, CurSteps)
            Else
                CurSteps = GetSteps(Y, IsEducate)
                ScoreY1 = GetScoreY(1, CurSteps, IsEducate)
                ScoreY2 = GetScoreY(2, CurSteps, IsEducate)
                ScoreY3 = GetScoreY(3, CurSteps, IsEducate)
                ScoreY4 = GetScoreY(4, CurSteps, IsEducate)
            End If
            StartLineNumX = X - HalfAdjustX - 1
            EndLineNumX = X + HalfAdjustX
            ' Below the bass staff: (11 − Position) \ 2 lines, moving down; Position 7 gets 2,
            ' Position 10 none.
            If CurPosition < 11 Then
                Dim subC As Single = ScoreY4 + PLineInterval - Length
                For i = 1 To ((11 - CurPosition) \ 2)
                    Grf.DrawLine(Pens.Black, StartLineNumX, subC, EndLineNumX, subC)
                    PrintGrafic(PicNum).DrawLine(Pens.Black, StartLineNumX, subC, EndLineNumX, subC)
                    subC += PLineInterval
                Next i
            ElseIf CurPosition > 49 Then
                Dim subC As Single = ScoreY1 - PLineInterval - Length
                For i = 1 To ((CurPosition - 49) \ 2)
                    Grf.DrawLine(Pens.Black, StartLineNumX, subC, EndLineNumX, subC)
                    PrintGrafic(PicNum).DrawLine(Pens.Black, StartLineNumX, subC, EndLineNumX, subC)
                    subC -= PLineInterval
                Next i
            ElseIf CurPosition < 41 And (CurPosition >= 35) Then
                Dim subC As Single = ScoreY2 + PLineInterval - Length
                For i = 1 To ((41 - CurPosition) \ 2)
                    Grf.DrawLine(Pens.Black, StartLineNumX, subC, EndLineNumX, subC)
                    PrintGrafic(PicNum).DrawLine(Pens.Black, StartLineNumX, subC, EndLineNumX, subC)
                    subC += PLineInterval
                Next i
            ElseIf CurPosition > 19 And (CurPosition <= 28) Then
                Dim subC As Single = ScoreY3 - PLineInterval - Length
                For i = 1 To ((CurPosition - 19) \ 2)
                    Grf.DrawLine(Pens.Black, StartLineNumX, subC, EndLineNumX, subC)
                    PrintGrafic(PicNum).DrawLine(Pens.Black, StartLineNumX, subC, EndLineNumX, subC)
                    subC -= PLineInterval
                Next i
            End If
            Grf.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Releases each page's Graphics and bitmap. Any exception, such as when no layout has run and
    ''' the arrays are Nothing, is swallowed so that closing still proceeds.
    ''' </summary>
    Private Sub frmPrintPreview_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim i As Integer
        Try
            For i = 0 To PrintPage
                PrintGrafic(i).Dispose()
                FlagPrint(i).Dispose()
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole preview in a fixed order: New_Score lays out empty pages, then notes are
    ''' drawn, then accidentals, ties and chord labels. Accidentals need the offsets in PtArea, and
    ''' ties need the colPNotes entries, both filled by the note pass. Returns False only when
    ''' New_Score fails; an exception during drawing is shown in a message box and the function
    ''' still returns True. The Finally block hides the progress bar, restores the cursor and shows
    ''' pnlPrint again on every path.
    ''' </summary>
    Private Function Page_Create(ByVal Educate As Boolean) As Boolean
        Try
            Dim PtArea(,) As Single
            Dim o_font As Font
            Dim SNK_font As Font
            Dim ArrangeString As String
            Dim Bar_font As Font
            Dim rectkey As Rectangle
            Dim s_ismajor As Boolean
            Dim s_key As Short
            Dim ChNumCA As Integer
            Dim CurBar As Integer
            Dim PrintNote As clsNotes
            Dim Canvas As System.Windows.Forms.PictureBox
            Dim NotesLeft As Single
            Dim NotesTop As Single
            Dim CanvasNum As Short
            Dim Adjust As Single
            Dim x_right As Single
            Dim y_right As Single
            Dim x_left As Single
            Dim sm As SharpFlat
            Dim t As Ties
            Dim CanvasNum_e1 As Short
            Dim CanvasNum_e2 As Short
            Dim ChIndex As Integer
            Dim c As ChordLabel
            Dim ch As Chord
            Dim sm_plus As Short
            Dim realy As Single
            Dim realx As Single
            Dim ncy As Single
            Dim ushikiCan As Short
            Dim rectsym As Rectangle
            Dim rectnam As Rectangle
            Dim pen_spl As Pen

            Try
                ' One row per note index: how far the printed position lies from the note's stored
                ' LocationX and LocationY. Rows of hidden or disabled notes stay 0.
                ReDim PtArea(colNotes.Count, 1)

                Cursor.Current = Cursors.WaitCursor
                pnlPrint.Visible = False
                If New_Score(Educate) = False Then
                    Return False
                End If
                For CurBar = 1 To colNotes.Count
                    PrintNote = colNotes(CurBar)
                    With PrintNote

                        ' X is the area's slot X plus the note's own Slide; Y comes from the staff
                        ' position within the area's system. colPicPrint is 1-based, hence
                        ' CanvasNum + 1.
                        NotesLeft = NPositionX(.Area(CurBar)) + .Slide(CurBar)

                        NotesTop = NotesAreaY(.Area(CurBar), .Position(CurBar), Educate)
                        CanvasNum = aryAreaCanvas(.Area(CurBar))
                        Canvas = colPicPrint(CanvasNum + 1)

                        If (.Enabled(CurBar)) And (.Visible(CurBar)) Then
                            ' Rests "i" and "u" are centred between their area and a later area by
                            ' shifting half the X distance. For "i" the offset
                            ' (TimeSignature_Lower·Resolution·2) \ 2 − 1 reduces to
                            ' TimeSignature_Lower·Resolution − 1 because * binds before \, and for
                            ' "u" it is half of that product minus 1. With TimeSignature_Lower 4
                            ' and Resolution 1 these reach 3 and 1 areas on; other rests use 0.
                            If .PitchNumber(CurBar) = 0 Then
                                Select Case .NotesName(CurBar)
                                    Case "i"
                                        x_right = NPositionX(.Area(CurBar))
                                        x_left = NPositionX(.Area(CurBar) + Score.TimeSignature_Lower * Score.Resolution * 2 \ 2 - 1)
                                        Adjust = (x_left - x_right) / 2
                                    Case "u"
                                        x_right = NPositionX(.Area(CurBar))
                                        x_left = NPositionX(.Area(CurBar) + Score.TimeSignature_Lower * Score.Resolution \ 2 - 1)
                                        Adjust = (x_left - x_right) / 2
                                    Case Else
                                        Adjust = 0
                                End Select

                                ' The rest glyph ignores Slide; the dots start from NotesLeft −
                                ' (Adjust + 5), so they keep the Slide and sit 5 pixels further
                                ' left.
                                Rest_PaintFlag(.NotesName(CurBar), NotesLeft - .Slide(CurBar) + Adjust, NotesTop, CanvasNum)
                                Adjust += 5
                                Note_Paste(CurBar, NotesLeft - Adjust, NotesTop, Canvas, CanvasNum, False)
                                ' Locked notes are repeated EduHeight lower on the education copy,
                                ' with Educate True so their ledger lines are measured on the
                                ' copy; the −5 and +5 restore the same offsets used for the upper
                                ' rest.
                                If Educate Then
                                    If .Locked(CurBar) Then
                                        Adjust -= 5
                                        Rest_PaintFlag(.NotesName(CurBar), NotesLeft - .Slide(CurBar) + Adjust, NotesTop + EduHeight, CanvasNum)
                                        Adjust += 5
                                        Note_Paste(CurBar, NotesLeft - Adjust, NotesTop + EduHeight, Canvas, CanvasNum, True)
                                    End If
                                End If
                            Else
                                Note_PaintFlag(.NotesName(CurBar), NotesLeft, NotesTop, CanvasNum)
                                Note_Paste(CurBar, NotesLeft, NotesTop, Canvas, CanvasNum, False)
                                If Educate Then
                                    If .Locked(CurBar) Then
                                        Note_PaintFlag(.NotesName(CurBar), NotesLeft, NotesTop + EduHeight, CanvasNum)
                                        Note_Paste(CurBar, NotesLeft, NotesTop + EduHeight, Canvas, CanvasNum, True)
                                    End If
                                End If
                            End If
                            ' Offset between the printed and stored positions; Draw adds it to the
                            ' accidentals linked to this note.
                            PtArea(CurBar, 0) = NotesLeft - .LocationX(CurBar)
                            PtArea(CurBar, 1) = NotesTop - .LocationY(CurBar)
                        End If

                        '移動ノートの座標を修正
                        pNotes.Area = .Area(CurBar)
                        ' Every note, drawn or not, gets an entry so its 1-based position in
                        ' colPNotes matches its index in colNotes. Steps is page-local.
                        pNotes.Bar = .Bar(CurBar)
                        pNotes.Enabled = .Enabled(CurBar)
                        pNotes.LocationX = NotesLeft
                        pNotes.LocationY = NotesTop
                        pNotes.Steps = GetSteps(NotesTop, IsEducate)
                        pNotes.Voice = .Voice(CurBar)
                        colPNotes.Add(pNotes)

                    End With

                Next

                ' Each accidental is drawn at its own stored location shifted by its linked note's
                ' PtArea offset, so it follows the note onto the page; a second copy goes
                ' EduHeight lower when the linked note is Locked.
                For CurBar = 1 To colSharpFlat.Count
                    sm = colSharpFlat(CurBar)
                    With sm
                        CanvasNum = aryAreaCanvas(.Area)

                        If (.Enabled) And (.Visible) Then
                            x_right = PtArea(.LinkNote, 0)
                            y_right = PtArea(.LinkNote, 1)
                            Draw(.Name, Brushes.Black, CanvasNum, .LocationX + x_right, .LocationY + y_right)

                            If (cNote.Locked(.LinkNote)) Then
                                Draw(.Name, Brushes.Black, CanvasNum, .LocationX + x_right, .LocationY + y_right + EduHeight)
                            End If
                        End If

                    End With
                Next
                '---------------------------------------------------------------------------------------------------------------
                ' Tie
                '---------------------------------------------------------------------------------------------------------------
                For CurBar = 1 To colTies.Count
                    t = colTies(CurBar)
                    With t
                        ' The start and end areas' pages are passed separately, so a tie across a
                        ' page break draws each half on its own page.
                        CanvasNum_e1 = aryAreaCanvas(.AreaS(CurBar))
                        CanvasNum_e2 = aryAreaCanvas(.AreaE(CurBar))
                        If .Enabled(CurBar) Then
                            Draw_Tie(CurBar, .NoteIndex1(CurBar), .NoteIndex2(CurBar), picPrint, CanvasNum_e1, CanvasNum_e2)
                        End If

                    End With
                Next

                o_font = New Font("", 7.5)
                SNK_font = New Font("", 7)
                Bar_font = New Font("", 9)

                '---------------------------------------------------------------------------------------------------------------
                ' Chord
                '---------------------------------------------------------------------------------------------------------------

                frmBase.PrgBar.Value = 0
                ' The progress bar counts chord labels processed.
                frmBase.PrgBar.Maximum = colChordLabel.Count
                frmBase.PrgBar.Visible = True

                ' Opening key label: the five-character field at offset User.LanguageMusical·5 of
                ' KeyString's result, trimmed, with " :" added, placed on page 0 at the first
                ' area's chord-symbol height. s_key and s_ismajor remember the last key printed;
                ' s_ismajor holds the IsMinor value.
                ArrangeString = fIndicator.KeyString(Score.Tonality(0), Score.IsMinor(0)).Substring(User.LanguageMusical * 5, 5).TrimEnd() & " :"
                rectkey = New Rectangle(PLeftMargin + PClefWidth, NPositionY(1) + 64 + 112, 0, 0)
                s_key = Score.Tonality(0)
                s_ismajor = Score.IsMinor(0)
                ChNumCA = 0

                If UserPlus.HidePrintChordSymbol = False Then
                    PrintGrafic(0).DrawString(ArrangeString, Bar_font, Brushes.Black, rectkey, Module1.StringFormat)
                End If

                For CurBar = 1 To colChordLabel.Count

                    c = colChordLabel(CurBar)

                    ' Uses the chord index stored on the label; otherwise cCorrect.CheckChord
                    ' supplies one for the label's area.
                    If c.ChordIndex > 0 Then
                        ChIndex = c.ChordIndex
                    Else
                        ChIndex = cCorrect.CheckChord(0, c.Area)
                    End If

                    ' Printed only for areas with at least one note and fewer than 4 rests, and
                    ' only when the chord differs from the last one printed, so a chord repeated
                    ' on consecutive labels appears once. ChNumCA changes only when a chord is
                    ' printed.
                    If (ChIndex > 0) And (CurrentArea(c.Area, "NoteCount") > 0) And (CurrentArea(c.Area, "RestCount") < 4) And (ChIndex <> ChNumCA) Then

                        ' realy is 176 below NPositionY, i.e. 160 below the top treble line and 40
                        ' below the bottom bass line; ncy is 40 above the top treble line, where
                        ' chord names go.
                        realx = NPositionX(c.Area)
                        realy = NPositionY(c.Area) + 64 + 112
                        ncy = NPositionY(c.Area) - 24

                        ' Adds 7 per unit of the area's Tonality and −3 when IsMinor is True,
                        ' since CInt(True) is −1; Tonality 2 in minor gives 11. Root and bass are
                        ' offset by it plus 60 before GetNoteString names them.
                        sm_plus = Score.Tonality(c.Area) * 7 + (CInt(Score.IsMinor(c.Area)) * 3)
                        ch = cChord.GetChord(ChIndex)
                        With ch

                            rectsym = New Rectangle(realx, realy, 0, 0)

                            ' Name text is the root (the slice Substring(5, 5) of GetNoteString's
                            ' result) plus ChordName2, with "/" and the bass when ChordName3 is
                            ' set.
                            Dim s6 As Short = StringToNumber(.ChordName1) + 60 + sm_plus
                            Dim s7 As String = GetNoteString(s6, c.Area).Substring(5, 5).TrimEnd + .ChordName2
                            If .ChordName3 <> "" Then
                                Dim s8 As Short = StringToNumber(.ChordName3) + 60 + sm_plus
                                Dim CurC3 As String = GetNoteString(s8, c.Area).Substring(5, 5).TrimEnd
                                s7 = s7 + "/" + CurC3
                            End If
                            Dim s1 As String = ch.Name

                            Dim sRnj As String = ""
                            ' When the area's key differs from the last one printed, a key label
                            ' goes 16 pixels below the chord symbol, with a 20-pixel rule 8 pixels
                            ' below the symbol's anchor, and the remembered key is updated.
                            If Not (Score.Tonality(c.Area) = s_key And Score.IsMinor(c.Area) = s_ismajor) Then
                                sRnj = fIndicator.KeyString(Score.Tonality(c.Area), Score.IsMinor(c.Area)).Substring(User.LanguageMusical * 5, 5).TrimEnd + ":"
                                s_key = Score.Tonality(c.Area)
                                s_ismajor = Score.IsMinor(c.Area)
                            End If

                            ushikiCan = aryAreaCanvas(c.Area)

                            If UserPlus.HidePrintChordSymbol = False Then
                                PrintGrafic(ushikiCan).DrawString(s1, o_font, Brushes.Black, rectsym, Module1.StringFormat)

                                If sRnj <> "" Then
                                    Dim rectkeys As Rectangle = New Rectangle(realx, realy + 16, 0, 0)
                                    pen_spl = New Pen(Color.Black, 1)
                                    PrintGrafic(ushikiCan).DrawString(sRnj, Bar_font, Brushes.Black, rectkeys, Module1.StringFormat)
                                    PrintGrafic(ushikiCan).DrawLine(pen_spl, realx - PTimeSigWidth, realy + 8, realx + PTimeSigWidth, realy + 8)
                                End If
                            End If

                            ' When slots are narrower than 26.7 pixels, every even-numbered
                            ' label's name is raised 10 pixels so neighbours alternate height.
                            ' PNoteWidth here holds the last system's value from New_Score.
                            If (PNoteWidth < 26.7) And (CurBar Mod 2 = 0) Then
                                rectnam = New Rectangle(realx, ncy - 8 - 2, 0, 0)
                            Else
                                rectnam = New Rectangle(realx, ncy, 0, 0)
                            End If

                            ' Chord names are never printed in education mode.
                            If UserPlus.HidePrintChordName = False And IsEducate = False Then
                                PrintGrafic(ushikiCan).DrawString(s7, SNK_font, Brushes.Black, rectnam, Module1.StringFormat)
                            End If

                            ChNumCA = ChIndex
                        End With
                    End If
                    frmBase.PrgBar.Value = CurBar
                Next

                '---------------------------------------------------------------------------------------------------------------
                ' Label
                '---------------------------------------------------------------------------------------------------------------

                Dim fm As frmMessage
                fm = fMessage

                ' Toolbar captions come from the shared message table.
                CloseToolStripButton.Text = fm.StringWord(23)
                CloseToolStripButton.ToolTipText = fm.StringWord(23)
                PrintToolStripButton.ToolTipText = fm.StringWord(88)
                Me.Text = fMessage.StringWord(100)
                fm = Nothing

            Catch ex As Exception
                MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            Return True
        Finally
            frmBase.PrgBar.Visible = False
            Cursor.Current = Cursors.Default

            pnlPrint.Visible = True
        End Try
    End Function
#End Region


#End Region

#Region " Event "
    Private Sub frmPrintPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any nonzero Tag selects the education layout for this form's lifetime.
        IsEducate = CShort(Tag) <> 0
        pnlPrint.Location = New Point(0, 0)
        Dim fm As frmMessage
        fm = fMessage
        Me.ReductionToolStripButton.ToolTipText = fm.StringDisplay(101)
        Me.ReductionToolStripButton.Checked = False
        Me.ReDrawToolStripButton.Text = fm.StringDisplay(43)
        Me.PageSetToolStripButton.ToolTipText = fm.StringWord(99)

        Me.HeaderToolStripLabel.Text = fm.StringDisplay(103)
        Me.FooterToolStripLabel.Text = fm.StringDisplay(104)
        Me.nWidthToolStripLabel.Text = fm.StringDisplay(105)
        fm = Nothing

        ' Default header and footer in millimetres: 20 for education, 30 otherwise; the slot width
        ' defaults to 40.
        If IsEducate Then
            Me.HeaderToolStripTextBox.Text = 20
            Me.FooterToolStripTextBox.Text = 20
        Else
            Me.HeaderToolStripTextBox.Text = 30
            Me.FooterToolStripTextBox.Text = 30
        End If

        Me.nWidthToolStripTextBox.Text = 40
        ' Setting the boxes raises TextChanged, which may enable ReDraw, so it is disabled after
        ' they are filled.
        Me.ReDrawToolStripButton.Enabled = False

        lblPaperSizeToolStrip.Text = Me.PrintDocument1.PrinterSettings.DefaultPageSettings.PaperSize.PaperName.ToString()


        If Page_Create(IsEducate) = False Then
            Close()
            MessageBox.Show("")
        Else
            ' The form width follows the paper width plus 60 for the frame and scroll bar.
            Me.Width = PaperSize(True) + 60
        End If
    End Sub

    ''' <summary>
    ''' Draws an accidental glyph 8 pixels left of X in a 40-point glyph font on page PicNum.
    ''' </summary>
    Private Sub Draw(ByVal StringName As String, ByVal Color As System.Drawing.Brush, ByVal PicNum As Short, ByVal X As Single, ByVal Y As Single)
        Dim ff As New System.Drawing.Font("mfont3", 40)
        Dim r As New System.Drawing.Rectangle((X - 8), (Y + NoteAdjustY), 0, 0)
        PrintGrafic(PicNum).DrawString(StringName, ff, Color, r, Module1.StringFormat)
    End Sub

    ''' <summary>
    ''' Draws a tie between two notes looked up in colPNotes by note index. Flag is +1 for odd
    ''' voices and −1 for even ones; it flips the signs of both angles, so ties of alternating
    ''' voices curve to opposite sides. The arc sits in an ellipse PClefWidth (30) tall, centred on
    ''' the start note's Y. CurDegrees = 1000 / width trims both ends, so a 100-pixel tie starts at
    ''' 10 degrees and sweeps 160.
    ''' </summary>
    Private Sub Draw_Tie(ByVal Index As Integer, ByVal Index1 As Integer, ByVal Index2 As Integer, ByVal Canvas As System.Windows.Forms.PictureBox, ByVal PicNum1 As Short, ByVal PicNum2 As Short)
        Dim pn As PrintNotes = colPNotes(Index1)
        Dim pe As PrintNotes = colPNotes(Index2)
        Dim x_right As Single = pn.LocationX
        Dim y_right As Single = pn.LocationY
        Dim x_left As Single = pe.LocationX
        Dim y_left As Single = pe.LocationY
        Dim CurPen As New Pen(Color.Black, 1)
        Dim Voice As Short = pn.Voice

        Dim Flag As Short = (Voice Mod 2) * 2 - 1
        Dim cvnum As Single = PClefWidth
        Dim width As Single = x_left - x_right
        Dim CurDegrees As Single = 1000.0 / width
        Dim drowx As Single = x_right
        Dim drowy As Single = y_right - (cvnum / 2)

        ' Both notes in one system: a single arc on the start note's page.
        If pn.Steps = pe.Steps Then
            PrintGrafic(PicNum1).DrawArc(CurPen, drowx, drowy, width, cvnum, CurDegrees * Flag, (180 - CurDegrees * 2) * Flag)
        Else
            ' Across systems, the first half runs from the start note past the staff end by three
            ' quarters of a slot.
            width = PStepWidth + 20 - x_right + PNoteWidth * 3 / 4
            CurDegrees = 1000.0 / width
            '後の段
            PrintGrafic(PicNum1).DrawArc(CurPen, drowx, drowy, width, cvnum, CurDegrees * Flag, (180 - CurDegrees * 2) * Flag)
            ' The part past the staff's end is painted out on the start note's page.
            Dim r1 As New Rectangle(PStepWidth + 20 + 1, y_right - cvnum, FlagPrint(PicNum1).Width - (PStepWidth + 20), cvnum * 2)
            PrintGrafic(PicNum1).FillRectangle(Brushes.White, r1)

            '前の段
            Dim PicNum As Short = pe.Area
            Dim x11 As Single = pn.LocationX
            width = PStepWidth + 20 - x11 + PNoteWidth * 3 / 4
            CurDegrees = 1000.0 / width
            Dim hanz As Single = width / 2
            Dim rt As Single = hanz - (PNoteWidth * 3 / 4)
            Dim tkaku1 As Single = Math.Acos(rt / hanz) * (180 / Math.PI) - 38
            drowx = x_left - width
            drowy = y_left - (cvnum / 2)
            PrintGrafic(PicNum2).DrawArc(CurPen, drowx, drowy, width, cvnum, CurDegrees * Flag, tkaku1 * Flag)
        End If
    End Sub

#Region " paper func "
    ''' <summary>
    ''' Returns the page width (IsWidth True) or length in layout pixels, or −1 after a message for
    ''' unsupported kinds. The base is the A4 and B4 constants, or their reduced set when the
    ''' reduction button is checked: A3 doubles the A4 width, A5 halves the A4 length, B5 halves the
    ''' B4 length, and landscape swaps width and length. Example: portrait A4 gives 826 × 1168,
    ''' landscape A3 gives 1652 × 1168.
    ''' </summary>
    Private Function PaperSize(ByVal IsWidth As Boolean) As Single
        Dim pw, pl, pw_Sman, pl_Sman, pw_s, pl_s As Single
        ' The kind is read from the paper's name, as Mono gives every CUPS paper Kind Custom.
        Dim Kind As System.Drawing.Printing.PaperKind
        ' A name that does not parse leaves Kind at its default value, which falls into Case Else.
        [Enum].TryParse(PrintDocument1.DefaultPageSettings.PaperSize.PaperName.Replace(" (JIS)", ""), Kind)
        If Me.ReductionToolStripButton.Checked Then
            pw = A4wx
            pl = A4hx
            pw_s = B4wx
            pl_s = B4hx
        Else
            pw = A4w
            pl = A4h
            pw_s = B4w
            pl_s = B4h
        End If
        If PrintDocument1.DefaultPageSettings.Landscape Then
            Select Case Kind
                Case System.Drawing.Printing.PaperKind.A3
                    pw_Sman = pw * 2
                    pl_Sman = pl
                Case System.Drawing.Printing.PaperKind.A4
                    pw_Sman = pl
                    pl_Sman = pw
                Case System.Drawing.Printing.PaperKind.A5
                    pw_Sman = pw
                    pl_Sman = pl / 2
                Case System.Drawing.Printing.PaperKind.B4
                    pw_Sman = pl_s
                    pl_Sman = pw_s
                Case System.Drawing.Printing.PaperKind.B5
                    pw_Sman = pw_s
                    pl_Sman = pl_s / 2
                Case Else
                    MessageBox.Show(fMessage.StringWord(322), fMessage.StringWord(88), MessageBoxButtons.OK)
                    Return -1
            End Select
        Else
            Select Case Kind
                Case System.Drawing.Printing.PaperKind.A3
                    pw_Sman = pl
                    pl_Sman = pw * 2
                Case System.Drawing.Printing.PaperKind.A4
                    pw_Sman = pw
                    pl_Sman = pl
                Case System.Drawing.Printing.PaperKind.A5
                    pw_Sman = pl / 2
                    pl_Sman = pw
                Case System.Drawing.Printing.PaperKind.B4
                    pw_Sman = pw_s
                    pl_Sman = pl_s
                Case System.Drawing.Printing.PaperKind.B5
                    pw_Sman = pl_s / 2
                    pl_Sman = pw_s
                Case Else
                    MessageBox.Show(fMessage.StringWord(322), fMessage.StringWord(88), MessageBoxButtons.OK)
                    Return -1
            End Select
        End If
        If (IsWidth) Then
            Return pw_Sman
        Else
            Return pl_Sman
        End If
    End Function

    ''' <summary>
    ''' Sets the margins, Header and Footer and returns the staff area size. PaperHeight holds the
    ''' page width (PaperSize(True)) and PaperWidth its length. Returns (0, 0) when either paper
    ''' call failed.
    ''' </summary>
    Private Function Score_Size() As System.Drawing.Size
        Dim PaperHeight As Integer = PaperSize(True)
        Dim PaperWidth As Integer = PaperSize(False)
        Dim ScoreWidth, ScoreHeight As Integer
        Dim PPaperMargin As System.Drawing.Printing.Margins
        If PaperWidth < 0 Or PaperHeight < 0 Then
            Return New Size(0, 0)
        End If

        PPaperMargin = Me.PageSetupDialog1.PageSettings.Margins
        ' Page setup margins are in hundredths of an inch; fixed extras of 0, 45, 10 and 40 are
        ' added on top, bottom, left and right.
        PTopMargin = 0 + PPaperMargin.Top
        PBottomMargin = 45 + PPaperMargin.Bottom
        PLeftMargin = 10 + PPaperMargin.Left
        PRightMargin = 40 + PPaperMargin.Right
        PPaperMargin = Nothing

        ' The boxes are read as millimetres and converted to hundredths of an inch: 30 becomes
        ' about 118.1.
        Header = CInt(Me.HeaderToolStripTextBox.Text) / 25.4 * 100
        Footer = CInt(Me.FooterToolStripTextBox.Text) / 25.4 * 100

        ' Example: portrait A4, 100 on each margin, 30 mm header and footer: width 826 − 110 − 140
        ' = 576, height 1168 − 100 − 145 − 236.2 ≈ 687.
        ScoreWidth = PaperHeight - PLeftMargin - PRightMargin - PScoreLeftMargin
        ScoreHeight = PaperWidth - PTopMargin - PBottomMargin - Header - Footer

        Return New Size(ScoreWidth, ScoreHeight)
    End Function
#End Region

    Private Function New_Score(ByVal Education As Boolean) As Boolean
        Dim bn As Short
        Dim sec As Short
        Dim ScoreSize As New Size
        Dim ScoreHeight As Integer
        Dim ScoreWidth As Integer
        Dim valueTextFont As System.Drawing.Font

        ScoreSize = Score_Size()
        ScoreHeight = ScoreSize.Height
        ScoreWidth = ScoreSize.Width

        Dim PaperHeight As Integer = PaperSize(True)
        Dim PaperWidth As Integer = PaperSize(False)
        If ScoreHeight = 0 Or ScoreWidth = 0 Then
            Return False
        End If

        Dim ClefPadding As Integer = 10
        ' CInt(True) is −1, so hiding the chord symbol (or, below, the chord name) shrinks that
        ' padding from 56 to 26.
        PStepBottom = PClefInterval + 30 * CInt(UserPlus.HidePrintChordSymbol)
        If Education Then
            PStepTop = 26
            ' The education copy is exactly one staff pair lower, which GetScoreYEducate relies
            ' on.
            EduHeight = PStepTop + 64 + PClefInterval + PStepBottom
        Else
            PStepTop = PClefInterval + 30 * CInt(UserPlus.HidePrintChordName)
        End If

        ' One staff pair: top padding, both staves with the gap between them (64 + PClefInterval),
        ' bottom padding; 232 with nothing hidden.
        Dim pStepHeight As Integer = PStepTop + 64 + PClefInterval + PStepBottom
        valueTextFont = New System.Drawing.Font(frmBase.lblMessage.Font.Name, 7, FontStyle.Regular)
        PNoteWidth = CSng(nWidthToolStripTextBox.Text)

        Dim cImg As Integer
        Dim Chordnx As Single
        Dim newpoint As System.Drawing.Point
        Dim i As Integer
        Dim col As Integer
        Dim row As Integer
        Dim SystemLine As Integer
        Dim eduLine As Integer
        Dim barbanum As Integer
        Dim nv As Integer
        Dim tpt As Integer
        Dim HalfPosY As Integer
        Dim OldPic As System.Windows.Forms.PictureBox
        Dim codeRect As Rectangle
        Dim drawString As String
        Dim posx As Single
        Dim PosY As Single
        Dim kigou As String

        Dim textSizeCopy As SizeF
        Dim textSizeCopyS As SizeF
        Dim CopyWidth As Single
        Dim CopyWidth_S As Single
        Dim CopyHeight As Single

        Dim strTitle As String
        Dim strCopyright As String

        ' Old page PictureBoxes are disposed before the collections are cleared, so repeated
        ' rebuilds do not leave controls behind.
        For i = 1 To colPicPrint.Count
            OldPic = colPicPrint(i)
            OldPic.Dispose()
        Next
        pnlBase.VerticalScroll.Value = 0
        pnlBase.HorizontalScroll.Value = 0

        colPNotes.Clear()
        colPicPrint.Clear()

        '座標計算-------------------------------------------------------------------
        ReDim PArrayVirticalLine(Score.Bars, 4)
        ReDim aryAreaCanvas(Score.AreaCount)

        ' Usable system width after the clef and PHalfWidth per key accidental.
        Dim StepX As Single = ScoreWidth - PClefWidth - PHalfWidth * Score.Tonality(0)
        ' Areas (time slots) per bar.
        Dim CurTimeSignature_Upper As Integer = Score.TimeSignature_Upper * Score.Resolution
        Module1.NoteWidth = PNoteWidth * 0.5 + PNoteWidth / 4 / Score.Resolution + PNoteWidth / 4 / Score.TimeSignature_Upper + 10 * (4 / Score.TimeSignature_Lower)
        ' One bar is a slot per area plus half a slot. Example: StepX 546, slot 40, 4 areas:
        ' stepSpace 180, stepChord 546 \ 180 = 3 bars per system, stepMargin 6 left over.
        Dim stepSpace As Single = PNoteWidth * CurTimeSignature_Upper + PNoteWidth / 2
        Dim stepMargin As Single = StepX Mod stepSpace
        Dim stepChord As Integer = StepX \ stepSpace
        ' Ceiling division: 10 bars at 3 per system give 9 \ 3 + 1 = 4 systems.
        PStepCount = (Score.Bars - 1) \ stepChord + 1

        Dim barsForStep(PStepCount) As Short
        For SystemLine = 1 To PStepCount
            barsForStep(SystemLine) = stepChord
        Next

        ' Surplus slots are removed one per system from the last system backwards: 3 × 4 − 10 = 2
        ' leaves 3, 3, 2, 2.
        Dim sub_amari As Short = stepChord * PStepCount - Score.Bars

        Do While sub_amari > 0
            For i = PStepCount To 1 Step -1
                barsForStep(i) -= 1
                sub_amari -= 1
                If sub_amari = 0 Then
                    Exit Do
                End If
            Next
        Loop

        ' After trimming, system 1 holds the most bars, so its count sizes the staff and
        ' PNotesPositionX.
        stepChord = barsForStep(1)


        ' Staff line length; in the example 3·4·40 + 30 + 0 + 6 + 20·3 = 576, exactly the score
        ' width.
        Dim stepx_width As Single = stepChord * CurTimeSignature_Upper * PNoteWidth + PClefWidth + PHalfWidth * Score.Tonality(0) + stepMargin + PNoteWidth / 2 * stepChord
        ' Draw_Tie reads PStepWidth + 20 as the staff's right end, as the screen reads StepWidth
        ' after its 20-pixel LeftMargin.
        PStepWidth = PLeftMargin + PScoreLeftMargin + stepx_width - 20

        ' Staff pairs per system: 2 in education mode because CShort(True) is −1, otherwise 1.
        Dim ste_number As Short = 1 - CShort(Education)
        ' Systems per page: with height 687 and a 232-pixel pair, 2; 4 systems then give PrintPage
        ' = 3 \ 2 = 1, so two pages.
        Dim ScoreHeightStep As Short = ScoreHeight \ (pStepHeight + (EduHeight * (ste_number - 1)))
        PrintPage = (PStepCount - 1) \ ScoreHeightStep
        Dim PrintPageLine(PrintPage) As Short
        Dim countstep As Short = PStepCount
        ' Systems on each page: full pages take ScoreHeightStep, the last one the remainder.
        For SystemLine = 0 To PrintPage
            If countstep > ScoreHeightStep Then
                PrintPageLine(SystemLine) = ScoreHeightStep
            Else
                PrintPageLine(SystemLine) = countstep
                Exit For
            End If
            countstep -= ScoreHeightStep
        Next

        ' Pages are stacked with 10-pixel gaps around them, or placed side by side when PLandscape
        ' is True.
        If PLandscape Then
            pnlPrint.Width = (PaperHeight + 10) * (PrintPage + 1) + 10
            pnlPrint.Height = PaperWidth + 20
        Else
            pnlPrint.Width = PaperHeight + 20
            pnlPrint.Height = (PaperWidth + 10) * (PrintPage + 1) + 10
        End If
        ReDim FlagPrint(PrintPage)
        ReDim PrintGrafic(PrintPage)
        ReDim NPositionX(Score.AreaCount)
        ReDim NPositionY(Score.AreaCount)

        For cImg = 0 To PrintPage
            Dim PagePic As New PictureBox
            With PagePic
                Me.Controls.Add(PagePic)
                .Parent = Me.pnlPrint
                .Width = PaperHeight
                .Height = PaperWidth

                .BackColor = Color.White
                If PLandscape Then
                    newpoint = New System.Drawing.Point(10 + (cImg * (PaperHeight + 10)), 10)
                Else
                    newpoint = New System.Drawing.Point(10, 10 + (cImg * (PaperWidth + 10)))
                End If
                .Location = newpoint
                .Tag = cImg
                .Visible = True
                .Show()

            End With
            colPicPrint.Add(PagePic)

            ' Each page bitmap is exactly the paper size in layout pixels and starts filled with
            ' Module1.ScoreBrush.
            FlagPrint(cImg) = New System.Drawing.Bitmap(PaperHeight, PaperWidth)
            PrintGrafic(cImg) = Graphics.FromImage(FlagPrint(cImg))
            PrintGrafic(cImg).FillRectangle(Module1.ScoreBrush, 0, 0, PaperHeight, PaperWidth)

            Dim stepMaele As Single = PTopMargin + Header + PStepTop
            Dim stepSaki As Single = PLeftMargin + PScoreLeftMargin
            Dim ymae, yato, maeY, SakiY As Single 'barline start-end
            ymae = stepMaele : yato = stepSaki + stepx_width : maeY = stepSaki : SakiY = stepSaki

            Dim y2 As Single = stepMaele       'barline start y
            Dim y1 As Single                   'barline end y
            Dim MaeRec, CurStaffEnd As Single

            For SystemLine = 1 To PrintPageLine(cImg)
                For eduLine = 1 To ste_number
                    For col = 1 To 2    'B-G
                        For row = 1 To 5  'Y-B
                            PrintGrafic(cImg).DrawLine(Pens.Black, stepSaki, stepMaele, yato, ymae)
                            If row = 5 Then Exit For
                            stepMaele = stepMaele + PLineInterval
                            ymae = stepMaele
                        Next row
                        If col = 2 Then
                            Exit For
                        End If
                        stepMaele = stepMaele + PClefInterval
                        ymae = stepMaele
                    Next col
                    stepMaele = stepMaele + PStepBottom + PStepTop
                    ymae = stepMaele
                Next eduLine
            Next SystemLine

            maeY = PLeftMargin + PScoreLeftMargin
            SakiY = PLeftMargin + PScoreLeftMargin
            ' Barlines run from the top treble line (y2) to the bottom bass line (y1), 120 pixels
            ' lower.
            y2 = PTopMargin + Header + PStepTop
            y1 = PTopMargin + Header + pStepHeight - PStepBottom

            ReDim PBarWidth(PrintPageLine(cImg))
            ReDim PNotesPositionX(PrintPageLine(cImg), stepChord, CurTimeSignature_Upper)
            ReDim PNotesPositionY(PrintPageLine(cImg))

            ' The first system of page 0 also leaves ClefPadding for the time signature; later
            ' systems leave only the clef and key.
            Dim clefSpace As Single = PClefWidth + PHalfWidth * Math.Abs(Score.Tonality(1)) + ClefPadding
            Dim clefAdjust As Single = PClefWidth + PHalfWidth * Math.Abs(Score.Tonality(1))

            If cImg = 0 Then
                ' Bar width is the usable staff length divided by the system's bar count. SystemLine +
                ' cImg * ScoreHeightStep turns a page-local system into the global system number.
                PBarWidth(1) = (stepx_width - clefSpace) / barsForStep(1)
                For SystemLine = 2 To PrintPageLine(cImg)
                    PBarWidth(SystemLine) = (stepx_width - clefAdjust) / barsForStep(SystemLine + cImg * ScoreHeightStep)
                Next
            Else
                For SystemLine = 1 To PrintPageLine(cImg)
                    PBarWidth(SystemLine) = (stepx_width - clefAdjust) / barsForStep(SystemLine + cImg * ScoreHeightStep)
                Next
            End If

            For SystemLine = 1 To PrintPageLine(cImg)

                ' Slots share the bar with half a slot of padding: (576 − 40) / 3 / 4.5 ≈ 39.7 for
                ' the example's first system.
                PNoteWidth = PBarWidth(SystemLine) / (CurTimeSignature_Upper + 0.5)
                PNotesPositionY(SystemLine) = y1 + 16
                MaeRec = y2
                CurStaffEnd = y1
                ' A system with n bars has n + 1 barlines, numbered 0 to n; barline 0 is followed
                ' by the clef area (Chordnx), which widens the first bar.
                For barbanum = 0 To barsForStep(SystemLine + cImg * ScoreHeightStep)
                    y2 = MaeRec
                    y1 = CurStaffEnd
                    If barbanum = 0 Then
                        If SystemLine = 1 And cImg = 0 Then
                            Chordnx = clefSpace
                        Else
                            Chordnx = clefAdjust
                        End If
                    Else
                        Chordnx = 0
                    End If
                    ' With two staff pairs the second pass moves y2 and y1 down by EduHeight; y2
                    ' and y1 are reset from MaeRec and CurStaffEnd for every barline.
                    For eduLine = 1 To ste_number
                        y2 += EduHeight * (eduLine - 1)
                        y1 += EduHeight * (eduLine - 1)
                        If cImg = PrintPage And SystemLine = PrintPageLine(cImg) And barbanum = barsForStep(SystemLine + cImg * ScoreHeightStep) Then
                            If Score.Bars < 6 Then
                                PrintGrafic(cImg).DrawLine(Pens.Black, maeY, y2, SakiY, y1)
                                PrintGrafic(cImg).DrawLine(Pens.Black, maeY - 5, y2, SakiY - 5, y1)
                            Else
                                Dim pen_s_r As New Pen(Color.Black, 4)
                                PrintGrafic(cImg).DrawLine(pen_s_r, maeY - 1, y2, SakiY - 1, y1)
                                PrintGrafic(cImg).DrawLine(Pens.Black, maeY - 7, y2, SakiY - 7, y1)
                            End If
                        Else
                            PrintGrafic(cImg).DrawLine(Pens.Black, maeY, y2, SakiY, y1)

                            ' bn here counts the bars already closed, so row bn is the barline
                            ' ending bar bn.
                            If barbanum > 0 And eduLine = 1 Then
                                PArrayVirticalLine(bn, 1) = maeY
                                PArrayVirticalLine(bn, 2) = y2
                                PArrayVirticalLine(bn, 3) = SakiY
                                PArrayVirticalLine(bn, 4) = y1
                            End If

                            ' Each system start gets the number of its first bar, 25 pixels above
                            ' the staff, except the very first system of the score.
                            If cImg = 0 Then
                                If SystemLine > 1 And barbanum = 0 And eduLine = 1 Then
                                    PrintGrafic(cImg).DrawString(CStr(bn + 1), valueTextFont, Brushes.Black, maeY + 15 - PTimeSigWidth, y2 - 25)
                                End If
                            Else
                                If barbanum = 0 And eduLine = 1 Then
                                    PrintGrafic(cImg).DrawString(CStr(bn + 1), valueTextFont, Brushes.Black, maeY + 15 - PTimeSigWidth, y2 - 25)
                                End If
                            End If

                            ' Areas are recorded once per bar from the upper pair only; copies are
                            ' reached later by adding EduHeight. sec numbers areas across the
                            ' whole score.
                            If barbanum <> barsForStep(SystemLine + cImg * ScoreHeightStep) And eduLine = 1 Then
                                bn = bn + 1
                                For nv = 1 To CurTimeSignature_Upper
                                    sec = sec + 1
                                    ' Slot nv lies three quarters of a slot past the barline and
                                    ' clef area, then one slot per step: barline 110, clef 40,
                                    ' slot 39.7 give about 179.8, 219.5, and so on.
                                    PNotesPositionX(SystemLine, barbanum + 1, nv) = (maeY + Chordnx + PNoteWidth * 3 / 4) + (PNoteWidth * (nv - 1))
                                    NPositionX(sec) = (maeY + Chordnx + PNoteWidth * 3 / 4) + (PNoteWidth * (nv - 1))
                                    NPositionY(sec) = y2 - 16
                                    aryAreaCanvas(sec) = cImg
                                Next
                            End If
                        End If
                    Next eduLine
                    ' Only barline 0 adds Chordnx, so later barlines are spaced by PBarWidth
                    ' alone.
                    maeY += PBarWidth(SystemLine) + Chordnx
                    SakiY += PBarWidth(SystemLine) + Chordnx
                Next barbanum
                maeY = PLeftMargin + PScoreLeftMargin
                SakiY = PLeftMargin + PScoreLeftMargin
                ' Top line of the next system: SystemLine is 1-based, so multiplying by it skips
                ' the systems already drawn, copies included.
                y2 = PTopMargin + Header + (pStepHeight + EduHeight * (ste_number - 1)) * SystemLine + PStepTop
                y1 = y2 + pStepHeight - PStepBottom - PStepTop
            Next SystemLine

            For eduLine = 1 To ste_number
                Dim TimeSig_Font_u As New Font("mfont3", 120)
                posx = PLeftMargin - 2
                For HalfPosY = 1 To PrintPageLine(cImg)
                    ' The brace is centred between the top treble line and the bottom bass line, 8
                    ' pixels lower.
                    PosY = (GetScoreY(4, HalfPosY, Education) - GetScoreY(1, HalfPosY, Education)) \ 2 + GetScoreY(1, HalfPosY, Education) + 8 + EduHeight * (eduLine - 1)
                    codeRect = New Rectangle(posx, PosY, 0, 0)
                    PrintGrafic(cImg).DrawString("{", TimeSig_Font_u, Brushes.Black, codeRect, Module1.StringFormat)
                Next

                Dim TimeSig_Font_d As New Font("mfont3", 58)
                posx = PLeftMargin + 15
                For HalfPosY = 1 To PrintPageLine(cImg)
                    PosY = GetScoreY(2, HalfPosY, Education) - 4 + EduHeight * (eduLine - 1)
                    codeRect = New Rectangle(posx, PosY, 0, 0)
                    PrintGrafic(cImg).DrawString("&", TimeSig_Font_d, Brushes.Black, codeRect, Module1.StringFormat)
                Next

                Dim bass_key_f As New Font("mfont3", 46)
                posx = PLeftMargin + 15 - 3
                For HalfPosY = 1 To PrintPageLine(cImg)
                    PosY = GetScoreY(3, HalfPosY, Education) + 12.0 - 3 + EduHeight * (eduLine - 1)
                    codeRect = New Rectangle(posx, PosY, 0, 0)
                    PrintGrafic(cImg).DrawString("?", bass_key_f, Brushes.Black, codeRect, Module1.StringFormat)
                Next

                'key 表記
                '♯は#,♭はb

                Dim keyfont As New Font("mfont3", 40)
                If Score.Tonality(1) > 0 Then
                    kigou = "#"
                Else
                    kigou = "b"
                End If

                ' Key signature on both staves of every system, one glyph per unit of Tonality(0),
                ' PHalfWidth apart after the clef.
                For SystemLine = 1 To PrintPageLine(cImg)
                    For tpt = 1 To 2
                        For i = 1 To Abs(Score.Tonality(0))

                            posx = PLeftMargin + PClefWidth + (PHalfWidth * (i - 1))
                            If Score.Tonality(0) > 0 Then
                                ' Heights cycle by 4 pixels per step of (4i + 1) Mod 7 for sharps:
                                ' the first sits 20 pixels higher than the formula's base, the
                                ' second only 8.
                                PosY = GetScoreY((tpt * 2 - 1), SystemLine, Education) + (8 * (tpt - 1)) + 20.0 + 3 - 4 * ((4 * i + 1) Mod 7) - 2 - ((tpt - 1) * 1) + EduHeight * (eduLine - 1)
                            Else
                                PosY = GetScoreY((tpt * 2 - 1), SystemLine, Education) + (8 * (tpt - 1)) + 8 - 1 + 4 * ((4 * i - 1) Mod 7) - ((tpt - 1) * 1) - 2 + EduHeight * (eduLine - 1)
                            End If

                            codeRect = New Rectangle(posx, PosY, 0, 0)
                            PrintGrafic(cImg).DrawString(kigou, keyfont, Brushes.Black, codeRect, Module1.StringFormat)
                        Next
                    Next
                Next

                ' Time signature only on the first system of page 0.
                If cImg = 0 Then
                    Dim TimeSig_Font_nk As New Font("mfont3", 44)
                    posx = PLeftMargin + PClefWidth + (PHalfWidth * (Abs(Score.Tonality(1)))) + (ClefPadding / 4)
                    For tpt = 1 To 2
                        For i = 1 To 2
                            PosY = GetScoreY((tpt * 2 - 1), 1, Education) + (8 * (i * 2 - 1)) + 2 + EduHeight * (eduLine - 1)
                            codeRect = New Rectangle(posx, PosY, 0, 0)
                            If i = 1 Then
                                drawString = Score.TimeSignature_Upper
                                ' A two-digit upper number is drawn as "1" and the remaining
                                ' digit, 6 pixels either side of a point moved 2 pixels right.
                                If CShort(drawString) >= 10 Then
                                    posx = posx + 2
                                    drawString = 1
                                    codeRect = New Rectangle(CInt(posx - 6), PosY, 0, 0)
                                    PrintGrafic(cImg).DrawString(drawString, TimeSig_Font_nk, Brushes.Black, codeRect, Module1.StringFormat)
                                    codeRect = New Rectangle(CInt(posx + 6), PosY, 0, 0)
                                    drawString = Score.TimeSignature_Upper - 10
                                End If

                            Else
                                drawString = Score.TimeSignature_Lower
                            End If

                            PrintGrafic(cImg).DrawString(drawString, TimeSig_Font_nk, Brushes.Black, codeRect, Module1.StringFormat)
                        Next
                    Next
                End If
            Next eduLine


            'ページ番号を印字する
            Dim codeRect2 As New Rectangle(CInt(PaperHeight / 2 - 10), PaperWidth - PBottomMargin - Footer / 6, 0, 0)
            Dim drawString2 As String = "- " & cImg + 1 & " -"
            Dim page_num_font As New Font("", PTimeSigWidth)
            PrintGrafic(cImg).DrawString(drawString2, page_num_font, Brushes.Black, codeRect2, Module1.StringFormat)


            Dim textFont As New Font("", 13, FontStyle.Bold)
            Dim TimeSig_Font_u_dr As New Font("", PTimeSigWidth)
            Dim TimeSig_Font_l_dr As New Font("", 8)

            strTitle = fIndicator.lblTitle.Text
            strCopyright = "Copyright  " & fIndicator.lblCopyright.Text

            textSizeCopy = PrintGrafic(cImg).MeasureString(strTitle, textFont)
            CopyWidth = textSizeCopy.Width

            textSizeCopyS = PrintGrafic(cImg).MeasureString(fIndicator.txtComposer.Text, TimeSig_Font_u_dr)
            CopyWidth_S = textSizeCopyS.Width

            textSizeCopyS = PrintGrafic(cImg).MeasureString(strCopyright, TimeSig_Font_l_dr)
            CopyHeight = textSizeCopyS.Width


            Dim codeRect3 As New Rectangle(PaperHeight / 2 - CopyWidth / 2, PTopMargin + Header / 4, 0, 0)
            Dim codeRect_u_dr As New Rectangle(PaperHeight - PRightMargin - CopyWidth_S, PTopMargin + Header / 2, 0, 0)
            Dim codeRect_l_dr As New Rectangle(PaperHeight - PRightMargin - CopyHeight, PaperWidth - PBottomMargin - Footer / 8, 0, 0)

            Dim s_font As New StringFormat
            s_font.Alignment = StringAlignment.Near

            PrintGrafic(cImg).DrawString(strTitle, textFont, Brushes.Black, codeRect3, s_font)

            If cImg = 0 Then
                PrintGrafic(cImg).DrawString(fIndicator.txtComposer.Text, TimeSig_Font_u_dr, Brushes.Black, codeRect_u_dr, s_font)
                If fIndicator.lblCopyright.Text <> "" Then
                    PrintGrafic(cImg).DrawString(strCopyright, TimeSig_Font_l_dr, Brushes.Black, codeRect_l_dr, s_font)
                End If
            End If
            ' The finished bitmap becomes the page's background; Invalidate repaints it.
            PagePic.BackgroundImage = FlagPrint(cImg)
            PagePic.Invalidate()
        Next
        Return True
    End Function

    ''' <summary>
    ''' Alternative layout built on PScoreInterval spacing and the two-argument helpers: it allows
    ''' up to 4 bars per system, draws the same page furniture as New_Score, and returns the last
    ''' page index, or −1 on unsupported paper.
    ''' </summary>
    Private Function Score_Initialize() As Short
        Dim bn As Short
        Dim sec As Short
        Dim nnd As Short
        Dim PrintPageLine() As Short
        Dim k, m, h As Short
        Dim ChordWidht As Single = 22
        Dim valueTextFont As New System.Drawing.Font(frmBase.lblMessage.Font.Name, 7, FontStyle.Regular)
        Dim ShowA4Width As Single
        Dim PageSteps As Short
        Dim PaperHeight, PaperWidth As Integer
        Dim staffinterval As Single = 116
        Dim cImg As Integer
        Dim Chordnx As Single
        Dim newpoint As System.Drawing.Point
        Dim OldPic As System.Windows.Forms.PictureBox
        Dim codeRect As Rectangle
        Dim drawString As String
        Dim posx As Single
        Dim PosY As Single
        Dim kigou As String
        Dim textSizeCopy As SizeF
        Dim CopyWidth As Single
        Dim CopyWidth_S As Single
        Dim CopyHeight As Single
        Dim strTitle As String
        Dim strCopyright As String

        pnlBase.VerticalScroll.Value = 0
        pnlBase.HorizontalScroll.Value = 0

        Dim PPaperMargin As System.Drawing.Printing.Margins = Me.PageSetupDialog1.PageSettings.Margins
        PTopMargin = 0 + PPaperMargin.Top
        PBottomMargin = 45 + PPaperMargin.Bottom
        PLeftMargin = 10 + PPaperMargin.Left
        PRightMargin = 40 + PPaperMargin.Right
        PPaperMargin = Nothing

        Header = CInt(Me.HeaderToolStripTextBox.Text) / 25.4 * 100
        Footer = CInt(Me.FooterToolStripTextBox.Text) / 25.4 * 100

        colPNotes.Clear()

        ' Each hidden chord line removes PClefWidth (30) from the 116-pixel gap between systems.
        If UserPlus.HidePrintChordName Then
            staffinterval -= PClefWidth
        End If
        If UserPlus.HidePrintChordSymbol Then
            staffinterval -= PClefWidth
        End If
        PScoreInterval = staffinterval

        For k = 1 To colPicPrint.Count
            OldPic = colPicPrint(k)
            OldPic.Dispose()
        Next

        colPicPrint.Clear()

        '座標計算-------------------------------------------------------------------
        Dim pStepHeight As Single = PScoreInterval + PClefInterval + 64

        PaperHeight = PaperSize(True)
        If PStepWidth < 0 Then Return -1
        PaperWidth = PaperSize(False)
        If PaperWidth < 0 Then Return -1
        PStepWidth = PaperHeight - PLeftMargin - PRightMargin

        ReDim PArrayVirticalLine(Score.Bars, 4)
        ReDim aryAreaCanvas(Score.AreaCount)

        Dim ShowA4WidthX As Short = Score.TimeSignature_Upper * Score.Resolution
        ' Bars per system from the staff width at about 31 pixels per area, capped at 4.
        Dim ScoreDisPageSheetS As Short = PStepWidth / (ShowA4WidthX * 31)
        If ScoreDisPageSheetS > 4 Then
            ScoreDisPageSheetS = 4
        End If

        '具体計算-------------------------------------------------------------------
        'ステップ数、１ステップ小節数の決定

        If Score.Bars > 5 Then
            PStepCount = (Score.Bars - 1) \ ScoreDisPageSheetS + 1
            ReDim PBarsForStep(PStepCount)
            For k = 1 To PStepCount
                PBarsForStep(k) = ScoreDisPageSheetS
            Next

            For m = 1 To (ScoreDisPageSheetS - Score.Bars Mod ScoreDisPageSheetS) Mod ScoreDisPageSheetS
                PBarsForStep(m) = PBarsForStep(m) - 1
            Next

            For k = 1 To PStepCount
                If PBarsForStep(k) > nnd Then
                    nnd = PBarsForStep(k)
                End If
            Next

            ' The staff is widened, never narrowed, to at least 22 pixels per area plus 11 per bar
            ' of the fullest system.
            If PStepWidth < ChordWidht * ShowA4WidthX * nnd + ChordWidht / 2 * nnd Then
                PStepWidth = ChordWidht * ShowA4WidthX * nnd + ChordWidht / 2 * nnd
            End If

        Else
            PStepCount = 1
            ReDim PBarsForStep(PStepCount)
            PBarsForStep(PStepCount) = Score.Bars
            If PStepWidth < ChordWidht * ShowA4WidthX * Score.Bars + ChordWidht / 2 * Score.Bars Then
                PStepWidth = ChordWidht * ShowA4WidthX * Score.Bars + ChordWidht / 2 * Score.Bars
            End If

        End If

        ShowA4Width = PaperWidth - PTopMargin - PBottomMargin - Header - Footer
        '１ページあたりのステップ数
        PageSteps = ShowA4Width \ pStepHeight
        PrintPage = (PStepCount - 1) \ PageSteps

        ReDim PrintPageLine(PrintPage)
        Dim StepAmount As Short = PStepCount

        For k = 0 To PrintPage
            If StepAmount > PageSteps Then
                PrintPageLine(k) = PageSteps
            Else
                PrintPageLine(k) = StepAmount
                Exit For
            End If
            StepAmount = StepAmount - PageSteps
        Next

        pnlPrint.Width = PaperHeight + 20
        pnlPrint.Height = (PaperWidth + 10) * (PrintPage + 1) + 10

        ReDim FlagPrint(PrintPage)
        ReDim PrintGrafic(PrintPage)
        ReDim NPositionX(Score.AreaCount)
        ReDim NPositionY(Score.AreaCount)

        For cImg = 0 To PrintPage
            Dim PagePic As New PictureBox
            With PagePic
                Me.Controls.Add(PagePic)
                .Parent = Me.pnlPrint
                .Width = PaperHeight
                .Height = PaperWidth

                .BackColor = Color.White
                newpoint = New System.Drawing.Point(10, 10 + (cImg * (PaperWidth + 10)))
                .Location = newpoint
                .Tag = cImg
                .Visible = True
                .Show()

            End With
            colPicPrint.Add(PagePic)

            FlagPrint(cImg) = New System.Drawing.Bitmap(PaperHeight, PaperWidth)
            PrintGrafic(cImg) = Graphics.FromImage(FlagPrint(cImg))
            PrintGrafic(cImg).FillRectangle(Module1.ScoreBrush, 0, 0, PaperHeight, PaperWidth)

            Dim stepMaele As Single = PTopMargin + Header + PScoreInterval / 2
            Dim stepSaki As Single = PLeftMargin
            Dim ymae, yato, maeY, SakiY As Single 'barline start-end
            ymae = stepMaele : yato = stepSaki + PStepWidth : maeY = stepSaki : SakiY = stepSaki

            Dim y2 As Single = stepMaele       'barline start y
            Dim y1 As Single                   'barline end y

            For k = 1 To PrintPageLine(cImg)
                For m = 1 To 2    'B-G
                    For h = 1 To 5  'Y-B
                        PrintGrafic(cImg).DrawLine(Pens.Black, stepSaki, stepMaele, yato, ymae)
                        If h = 5 Then Exit For
                        stepMaele = stepMaele + PLineInterval
                        ymae = stepMaele
                    Next h
                    If m = 2 Then
                        Exit For
                    End If
                    stepMaele = stepMaele + PClefInterval
                    ymae = stepMaele
                Next m
                stepMaele = stepMaele + PScoreInterval
                ymae = stepMaele
            Next k

            maeY = PLeftMargin
            SakiY = PLeftMargin
            y2 = PTopMargin + Header + PScoreInterval / 2
            y1 = PTopMargin + Header + PScoreInterval / 2 + pStepHeight - PScoreInterval

            '小節番号と右隅に拍子記号の表記
            ReDim PBarWidth(PrintPageLine(cImg))
            ' Room for at most 5 bars per system is reserved here.
            ReDim PNotesPositionX(PrintPageLine(cImg), 5, ShowA4WidthX)
            ReDim PNotesPositionY(PrintPageLine(cImg))

            Dim clefSpace As Single = PClefWidth + PHalfWidth * Math.Abs(Score.Tonality(1)) + 20
            Dim clefAdjust As Single = PClefWidth + PHalfWidth * Math.Abs(Score.Tonality(1))

            If cImg = 0 Then
                PBarWidth(1) = (PStepWidth - clefSpace) / PBarsForStep(1)
                For k = 2 To PrintPageLine(cImg)
                    PBarWidth(k) = (PStepWidth - clefAdjust) / PBarsForStep(k + cImg * PageSteps)
                Next
            Else
                For k = 1 To PrintPageLine(cImg)
                    PBarWidth(k) = (PStepWidth - clefAdjust) / PBarsForStep(k + cImg * PageSteps)
                Next
            End If

            For k = 1 To PrintPageLine(cImg)

                PNoteWidth = PBarWidth(k) / (ShowA4WidthX + 0.5)
                PNotesPositionY(k) = y1 + 16
                For m = 0 To PBarsForStep(k + cImg * PageSteps)
                    If m = 0 Then
                        If k = 1 And cImg = 0 Then
                            Chordnx = clefSpace
                        Else
                            Chordnx = clefAdjust
                        End If
                    Else
                        Chordnx = 0
                    End If
                    If cImg = PrintPage And k = PrintPageLine(cImg) And m = PBarsForStep(k + cImg * PageSteps) Then
                        If Score.Bars < 6 Then
                            PrintGrafic(cImg).DrawLine(Pens.Black, maeY, y2, SakiY, y1)
                            PrintGrafic(cImg).DrawLine(Pens.Black, maeY - 5, y2, SakiY - 5, y1)
                        Else
                            Dim pen_s_r As New Pen(Color.Black, 4)
                            PrintGrafic(cImg).DrawLine(pen_s_r, maeY - 1, y2, SakiY - 1, y1)
                            PrintGrafic(cImg).DrawLine(Pens.Black, maeY - 7, y2, SakiY - 7, y1)
                        End If
                    Else
                        PrintGrafic(cImg).DrawLine(Pens.Black, maeY, y2, SakiY, y1)

                        If m > 0 Then
                            PArrayVirticalLine(bn, 1) = maeY
                            PArrayVirticalLine(bn, 2) = y2
                            PArrayVirticalLine(bn, 3) = SakiY
                            PArrayVirticalLine(bn, 4) = y1
                        End If

                        If cImg = 0 Then
                            If k > 1 And m = 0 Then
                                PrintGrafic(cImg).DrawString(CStr(bn + 1), valueTextFont, Brushes.Black, maeY + 15 - PTimeSigWidth, y2 - 25)
                            End If
                        Else
                            If m = 0 Then
                                PrintGrafic(cImg).DrawString(CStr(bn + 1), valueTextFont, Brushes.Black, maeY + 15 - PTimeSigWidth, y2 - 25)
                            End If
                        End If

                        If m <> PBarsForStep(k + cImg * PageSteps) Then
                            bn = bn + 1
                            For h = 1 To ShowA4WidthX
                                sec = sec + 1
                                PNotesPositionX(k, m + 1, h) = (maeY + Chordnx + PNoteWidth * 3 / 4) + (PNoteWidth * (h - 1))
                                NPositionX(sec) = (maeY + Chordnx + PNoteWidth * 3 / 4) + (PNoteWidth * (h - 1))
                                NPositionY(sec) = y2 - 16
                                aryAreaCanvas(sec) = cImg
                            Next
                        End If
                    End If
                    maeY += PBarWidth(k) + Chordnx
                    SakiY += PBarWidth(k) + Chordnx
                Next m
                maeY = PLeftMargin
                SakiY = PLeftMargin
                y2 = PTopMargin + Header + PScoreInterval / 2 + pStepHeight * k
                y1 = PTopMargin + Header + PScoreInterval / 2 + pStepHeight * (k + 1) - PScoreInterval
            Next k

            Dim TimeSig_Font_u As New Font("mfont3", 120)
            posx = PLeftMargin - 2
            For k = 1 To PrintPageLine(cImg)
                PosY = (GetScoreY(4, k) - GetScoreY(1, k)) \ 2 + GetScoreY(1, k) + 8
                codeRect = New Rectangle(posx, PosY, 0, 0)
                PrintGrafic(cImg).DrawString("{", TimeSig_Font_u, Brushes.Black, codeRect, Module1.StringFormat)
            Next

            Dim TimeSig_Font_d As New Font("mfont3", 58)
            posx = PLeftMargin + 15
            For k = 1 To PrintPageLine(cImg)
                PosY = GetScoreY(2, k) - 4
                codeRect = New Rectangle(posx, PosY, 0, 0)
                PrintGrafic(cImg).DrawString("&", TimeSig_Font_d, Brushes.Black, codeRect, Module1.StringFormat)
            Next

            Dim bass_key_f As New Font("mfont3", 46)
            posx = PLeftMargin + 15 - 3
            For k = 1 To PrintPageLine(cImg)
                PosY = GetScoreY(3, k) + 12.0 - 3
                codeRect = New Rectangle(posx, PosY, 0, 0)
                PrintGrafic(cImg).DrawString("?", bass_key_f, Brushes.Black, codeRect, Module1.StringFormat)
            Next

            'key 表記
            '♯は#,♭はb

            Dim keyfont As New Font("mfont3", 40)
            If Score.Tonality(1) > 0 Then
                kigou = "#"
            Else
                kigou = "b"
            End If

            For k = 1 To PrintPageLine(cImg)
                For m = 1 To 2
                    For h = 1 To Abs(Score.Tonality(0))

                        posx = PLeftMargin + PClefWidth + (PHalfWidth * (h - 1))
                        If Score.Tonality(0) > 0 Then
                            PosY = GetScoreY((m * 2 - 1), k) + (8 * (m - 1)) + 20.0 + 3 - 4 * ((4 * h + 1) Mod 7) - 2 - ((m - 1) * 1)
                        Else
                            PosY = GetScoreY((m * 2 - 1), k) + (8 * (m - 1)) + 8 - 1 + 4 * ((4 * h - 1) Mod 7) - ((m - 1) * 1) - 2
                        End If

                        codeRect = New Rectangle(posx, PosY, 0, 0)
                        PrintGrafic(cImg).DrawString(kigou, keyfont, Brushes.Black, codeRect, Module1.StringFormat)
                    Next
                Next
            Next

            If cImg = 0 Then
                Dim TimeSig_Font_nk As New Font("mfont3", 44)
                posx = PLeftMargin + PClefWidth + (PHalfWidth * (Abs(Score.Tonality(1)))) + 5
                For m = 1 To 2
                    For h = 1 To 2
                        PosY = GetScoreY((m * 2 - 1), 1) + (8 * (h * 2 - 1)) + 2
                        codeRect = New Rectangle(posx, PosY, 0, 0)
                        If h = 1 Then
                            drawString = Score.TimeSignature_Upper
                            If CShort(drawString) >= 10 Then
                                posx = posx + 2
                                drawString = 1
                                codeRect = New Rectangle(CInt(posx - 6), PosY, 0, 0)
                                PrintGrafic(cImg).DrawString(drawString, TimeSig_Font_nk, Brushes.Black, codeRect, Module1.StringFormat)
                                codeRect = New Rectangle(CInt(posx + 6), PosY, 0, 0)
                                drawString = Score.TimeSignature_Upper - 10
                            End If

                        Else
                            drawString = Score.TimeSignature_Lower
                        End If

                        PrintGrafic(cImg).DrawString(drawString, TimeSig_Font_nk, Brushes.Black, codeRect, Module1.StringFormat)
                    Next
                Next
            End If

            'ページ番号を印字する
            Dim codeRect2 As New Rectangle(CInt(PaperHeight / 2 - 10), PaperWidth - PBottomMargin - Footer / 6, 0, 0)
            Dim drawString2 As String = "- " & cImg + 1 & " -"
            Dim page_num_font As New Font("", PTimeSigWidth)
            PrintGrafic(cImg).DrawString(drawString2, page_num_font, Brushes.Black, codeRect2, Module1.StringFormat)

            Dim textFont As New Font("", 13, FontStyle.Bold)
            Dim TimeSig_Font_u_dr As New Font("", PTimeSigWidth)
            Dim TimeSig_Font_l_dr As New Font("", 8)

            strTitle = fIndicator.lblTitle.Text
            strCopyright = "Copyright  " & fIndicator.lblCopyright.Text

            textSizeCopy = PrintGrafic(cImg).MeasureString(strTitle, textFont)
            CopyWidth = textSizeCopy.Width

            textSizeCopy = PrintGrafic(cImg).MeasureString(fIndicator.txtComposer.Text, TimeSig_Font_u_dr)
            CopyWidth_S = textSizeCopy.Width

            textSizeCopy = PrintGrafic(cImg).MeasureString(strCopyright, TimeSig_Font_l_dr)
            CopyHeight = textSizeCopy.Width

            Dim codeRect3 As New Rectangle(PaperHeight / 2 - CopyWidth / 2, PTopMargin + Header / 4, 0, 0)
            Dim codeRect_u_dr As New Rectangle(PaperHeight - PRightMargin - CopyWidth_S, PTopMargin + Header / 2, 0, 0)
            Dim codeRect_l_dr As New Rectangle(PaperHeight - PRightMargin - CopyHeight, PaperWidth - PBottomMargin - Footer / 8, 0, 0)

            Dim s_font As New StringFormat
            s_font.Alignment = StringAlignment.Near

            PrintGrafic(cImg).DrawString(strTitle, textFont, Brushes.Black, codeRect3, s_font)

            If cImg = 0 Then
                PrintGrafic(cImg).DrawString(fIndicator.txtComposer.Text, TimeSig_Font_u_dr, Brushes.Black, codeRect_u_dr, s_font)
                If fIndicator.lblCopyright.Text <> "" Then
                    PrintGrafic(cImg).DrawString(strCopyright, TimeSig_Font_l_dr, Brushes.Black, codeRect_l_dr, s_font)
                End If
            End If
            PagePic.BackgroundImage = FlagPrint(cImg)
        Next
        ' The last page index, so the page count is this value + 1.
        Return PrintPage
    End Function

#End Region
#Region " Print off "
    Private Sub CloseToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripButton.Click
        Me.Close()
        ' Focus goes back to the main form after the preview closes.
        fMain.Select()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Static, so it counts pages across successive PrintPage events of one job and is reset to
        ' 1 when a job ends.
        Static i As Integer = 1
        ' A job that starts after page 1 begins at its first page, so no blank sheet is sent for
        ' the pages before it.
        If i < e.PageSettings.PrinterSettings.FromPage Then i = e.PageSettings.PrinterSettings.FromPage
        ' colPicPrint is 1-based, so i is the page number; the page bitmap is drawn at its pixel
        ' size, which in the printer's default unit is hundredths of an inch.
        Dim PicBox As PictureBox = colPicPrint.Item(i)
        Dim PImage As Drawing.Image
        Dim PrectF As New Drawing.RectangleF(0, 0, PicBox.Width, PicBox.Height)
        PImage = PicBox.BackgroundImage
        If e.PageSettings.PrinterSettings.FromPage <= i Then
            e.Graphics.DrawImage(PImage, PrectF)
        End If
        ' The job ends at ToPage or at the last built page, whichever comes first.
        If e.PageSettings.PrinterSettings.ToPage = i Then
            e.HasMorePages = False
            i = 1
        Else
            i += 1
            If i <= colPicPrint.Count Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
                i = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows page setup and rebuilds only for A4, A3, B4 or B5 (" (JIS)" ignored); any other choice
    ''' is rolled back to the previous paper size with a message.
    ''' </summary>
    Private Sub PageSetToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetToolStripButton.Click
        Dim OldPaperSize As System.Drawing.Printing.PaperSize = PrintDocument1.DefaultPageSettings.PaperSize
        With Me.PageSetupDialog1
            'ダイアログを表示する
            .EnableMetric = True
            .Document = PrintDocument1

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Select Case .PageSettings.PaperSize.PaperName.Replace(" (JIS)", "")
                    Case "A4", "A3", "B4", "B5"
                        Page_Create(IsEducate)
                        Me.lblPaperSizeToolStrip.Text = .PageSettings.PaperSize.PaperName
                        Me.Width = PaperSize(True) + 60
                    Case Else
                        .PageSettings.PaperSize = OldPaperSize
                        MessageBox.Show(fMessage.StringWord(322), fMessage.StringWord(88), MessageBoxButtons.OK)
                End Select
            End If
        End With

    End Sub

    Private Sub ReductionToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReductionToolStripButton.Click
        If ReductionToolStripButton.Checked Then
            ReductionToolStripButton.Image = My.Resources.Enlarge
        Else
            ReductionToolStripButton.Image = My.Resources.Reduction1
        End If
        Page_Create(IsEducate)
        ' The tooltip reads message 102 when checked, because CInt(True) is −1, and 101 otherwise.
        ReductionToolStripButton.ToolTipText = fMessage.StringDisplay(101 - CInt(ReductionToolStripButton.Checked))
    End Sub

    Private Sub frmPrintPreview_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The scrolling panel follows the form size, leaving room for the toolbar and frame.
        pnlBase.Width = Me.Width - 20
        pnlBase.Height = Me.Height - ToolStrip1.Height - 40
    End Sub
#End Region

#Region " Chord Header "
    ''' <summary>
    ''' Shared by the header, footer and slot-width boxes: ReDraw is enabled only while the box just
    ''' edited holds a number from 10 to 100, so layout reads only checked values.
    ''' </summary>
    Private Sub HeaderToolStripTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeaderToolStripTextBox.TextChanged, nWidthToolStripTextBox.TextChanged, FooterToolStripTextBox.TextChanged
        Dim ttb As ToolStripTextBox = CType(sender, ToolStripTextBox)
        If ttb.Text = "" Then
            ReDrawToolStripButton.Enabled = False
            Exit Sub
        End If
        If Not IsNumeric(ttb.Text) Then
            ReDrawToolStripButton.Enabled = False
            Exit Sub
        End If
        If CInt(ttb.Text) < 10 Or CInt(ttb.Text) > 100 Then
            ReDrawToolStripButton.Enabled = False
            Exit Sub
        End If
        Me.ReDrawToolStripButton.Enabled = True
    End Sub

    Private Sub HeaderToolStripTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HeaderToolStripTextBox.Validating, nWidthToolStripTextBox.Validating, FooterToolStripTextBox.Validating
    End Sub

    Private Sub ReDrawToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReDrawToolStripButton.Click
        Page_Create(IsEducate)
        ' Disabled until the next valid edit, so an unchanged layout is not rebuilt twice.
        ReDrawToolStripButton.Enabled = False
    End Sub
#End Region

End Class
