Imports DeskTopHarmony2._00

<Collection("Module1")>
Public Class PrintTests

    ''' <summary>
    ''' File > Print > Standard opens the preview of the score, and its Print button, with the print
    ''' dialog accepted, sends the page to the default CUPS queue, which cups-pdf writes as a PDF to
    ''' the PDF folder of the user's home in the password database.
    ''' </summary>
    <Fact>
    Public Sub PrintWritesThePreviewPageToAPdf()
        Dim b = TestApp.Base
        TestApp.OpenSample()
        Dim Started As Date = Now
        b.StandardPrintToolStripMenuItem.PerformClick()
        Dim Preview As frmPrintPreview = Application.OpenForms.OfType(Of frmPrintPreview)().Last()
        ' The print dialog is modal; a timer presses its OK button.
        Dim Accept As New Timer With {.Interval = 200}
        AddHandler Accept.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(Box) Box.GetType().Name = "DialogForm").ToList().ForEach(Sub(Box) Box.AcceptButton.PerformClick())
        Accept.Start()
        Preview.PrintToolStripButton.PerformClick()
        Accept.Dispose()
        Preview.Close()

        Dim Pdf As String = PdfSince(Started)
        ' One page, carrying the preview's page bitmap.
        Assert.Equal(1, Text.RegularExpressions.Regex.Matches(Pdf, "/Type\s*/Page\b").Count)
        Assert.Contains("/Subtype/Image", Pdf)
    End Sub

    ''' <summary>
    ''' The preview's page setup refuses a paper other than A4, A3, B4 and B5 (box 322) and gives the
    ''' document back the paper it had before the dialog, also on a second use in the same preview.
    ''' </summary>
    <Fact>
    Public Sub PageSetupPutsBackARefusedPaper()
        TestApp.OpenSample()
        TestApp.Base.StandardPrintToolStripMenuItem.PerformClick()
        Dim Preview As frmPrintPreview = Application.OpenForms.OfType(Of frmPrintPreview)().Last()
        Dim Size As ComboBox = GetType(PageSetupDialog).GetField("combobox_size", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Preview.PageSetupDialog1)
        Dim Paper As String = "A4"
        ' The page setup dialog is modal; a timer picks the paper and presses its OK button.
        Dim Accept As New Timer With {.Interval = 200}
        AddHandler Accept.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Visible AndAlso F.GetType().Name = "DialogForm").ToList()
                                        Size.SelectedItem = Paper
                                        Box.AcceptButton.PerformClick()
                                    Next
                                End Sub
        TestApp.Dialogs.Clear()
        Accept.Start()
        Preview.PageSetToolStripButton.PerformClick()
        Paper = "ANSI A"
        Preview.PageSetToolStripButton.PerformClick()
        Accept.Dispose()
        Preview.Close()

        Assert.Equal({fMessage.StringWord(322)}, TestApp.Dialogs.ToArray())
        Assert.Equal("A4", Preview.PrintDocument1.DefaultPageSettings.PaperSize.PaperName)
    End Sub

    ''' <summary>
    ''' On a 24-bar score, a soprano tie from bar 3 to 4 crosses a system break on A4 paper, and one
    ''' from bar 16 to 17 on A3 paper, where both systems share a page. The preview draws them with
    ''' no error box, and a job for page 2 alone prints one sheet.
    ''' </summary>
    <Fact>
    Public Sub TiesAcrossSystemsAndAPageRangePrint()
        Dim dlg As New dlgNew With {.Tag = "New"}
        dlg.Show()
        dlg.nudBars.Value = 24
        dlg.chkSample.Checked = True
        dlg.OK_Button.PerformClick()
        ' Saved and opened again, the new score is licensed by its Sample flag; File > New's edit
        ' commands, which turn printing off, are put away.
        fIO.OpenFiles(fIO.ExercisesSave(IO.Path.Combine(IO.Path.GetTempPath(), "dth-24bars.hmn"), False))
        TestApp.Base.EditNewToolStripButtons(False)
        For Each First As Integer In {12, 64}
            ' Three C5s are clicked in, then clicked again and given the soprano (4), which works
            ' out their lengths.
            For Round As Integer = 1 To 2
                For Area As Integer = First To First + 2
                    NoteEditTests.Mouse(MouseButtons.Left, Area)
                    If Round = 2 Then cNote.Voice(CurNoteIndex) = 4
                Next
            Next
            NoteEditTests.Mouse(MouseButtons.Left, First)
            TestApp.Base.TieToolStripButton.PerformClick()
        Next
        TestApp.Dialogs.Clear()
        TestApp.Base.StandardPrintToolStripMenuItem.PerformClick()
        Dim Preview As frmPrintPreview = Application.OpenForms.OfType(Of frmPrintPreview)().Last()
        Assert.Empty(TestApp.Dialogs)

        ' The modal dialogs are answered by a timer: pages 2 to 2 to print, then A3 paper.
        Dim Part = Function(Owner As Object, Name As String) CType(Owner.GetType().GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Owner), Control)
        Dim Fill As Action = Sub()
                                 CType(Part(Preview.PrintDialog1, "radio_pages"), RadioButton).Checked = True
                                 Part(Preview.PrintDialog1, "txtFrom").Text = "2"
                                 Part(Preview.PrintDialog1, "txtTo").Text = "2"
                             End Sub
        Dim Accept As New Timer With {.Interval = 200}
        AddHandler Accept.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Visible AndAlso F.GetType().Name = "DialogForm").ToList()
                                        Fill()
                                        Box.AcceptButton.PerformClick()
                                    Next
                                End Sub
        Accept.Start()
        Dim Started As Date = Now
        Preview.PrintToolStripButton.PerformClick()
        Fill = Sub() CType(Part(Preview.PageSetupDialog1, "combobox_size"), ComboBox).SelectedItem = "A3"
        Preview.PageSetToolStripButton.PerformClick()
        Accept.Dispose()
        Preview.Close()

        Assert.Empty(TestApp.Dialogs)
        Assert.Equal(1, Text.RegularExpressions.Regex.Matches(PdfSince(Started), "/Type\s*/Page\b").Count)
    End Sub

    ''' <summary>The text of the PDF that cups-pdf writes after Started to the PDF folder of the user's home in the password database.</summary>
    Private Shared Function PdfSince(ByVal Started As Date) As String
        Dim Folder As String = IO.Path.Combine(IO.File.ReadAllLines("/etc/passwd").First(Function(Line) Line.StartsWith(Environment.UserName & ":")).Split(":"c)(5), "PDF")
        Dim Pdf As String = ""
        For Attempt As Integer = 1 To 120
            If IO.Directory.Exists(Folder) Then
                For Each Found As String In IO.Directory.GetFiles(Folder, "*.pdf").Where(Function(F) IO.File.GetLastWriteTime(F) >= Started)
                    Pdf = IO.File.ReadAllText(Found, Text.Encoding.ASCII)
                Next
            End If
            If Pdf.Contains("%%EOF") Then Exit For
            TestApp.Pump(500)
        Next
        Return Pdf
    End Function
End Class
