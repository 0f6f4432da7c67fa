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
        Dim Folder As String = IO.Path.Combine(IO.File.ReadAllLines("/etc/passwd").First(Function(Line) Line.StartsWith(Environment.UserName & ":")).Split(":"c)(5), "PDF")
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
End Class
