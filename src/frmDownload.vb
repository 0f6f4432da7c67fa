''' <summary>
''' Downloads a set of exercise files and title files from a server into a Temp folder under
''' DocFolderPath, then copies them over DocFolderPath. Load reads the title list into colTitle. The
''' button click downloads the chosen exercise list into colLine and starts BackgroundWorker1, which
''' fetches each listed file and reports progress as a running count. RunWorkerCompleted then copies
''' or discards Temp, records ExercisesVersion on success and closes the form, with IsComplete and
''' IsError deciding how closing and cancellation are reported.
''' </summary>
Public Class frmDownload

    Dim ePathName As String
    Dim fName As String
    ''' <summary>
    ''' Line count of the exercise list, used as ProBar.Maximum.
    ''' </summary>
    Dim q As Integer
    ''' <summary>
    ''' Collection indexes from 1, which ProgressChanged relies on when it looks up the current
    ''' entry by count.
    ''' </summary>
    Dim colLine As New Collection
    Dim colTitle As New Collection
    ''' <summary>
    ''' Set only just before the form closes itself, so FormClosing skips its confirmation prompt.
    ''' </summary>
    Dim IsComplete As Boolean
    ''' <summary>
    ''' Set when DoWork catches an exception, so a cancelled run is reported as a failure rather
    ''' than a user cancel.
    ''' </summary>
    Dim IsError As Boolean

    Private Sub btnDL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDL.Click

        Try
            ' While a download runs, the same button acts as a cancel request that DoWork checks
            ' after each file.
            If BackgroundWorker1.IsBusy Then
                BackgroundWorker1.CancelAsync()
            Else

                btnDL.Text = fMessage.StringDisplay(45)
                lblPro.Text = fMessage.StringWord(427)

                btnDL.Refresh()
                lblPro.Refresh()

                ProBar.Visible = True

                Dim tType As Integer = CInt(Me.Tag)

                If rbtSample.Checked Then
                    ePathName = "/pathsamp.txt"
                Else
                    ' For example, Tag 3 with version 2 gives pathexer3, Tag 3 with version 3
                    ' gives pathexer2, and any version of 1 or less gives pathexer1.
                    If My.Settings.ExercisesVersion <= 1 Then
                        ePathName = "/pathexer1.txt"
                    ElseIf tType - My.Settings.ExercisesVersion = 1 Then
                        ePathName = "/pathexer3.txt"
                    Else
                        ePathName = "/pathexer2.txt"
                    End If
                End If

                fName = DocFolderPath & ePathName

                'ファイルのダウンロード
                My.Computer.Network.DownloadFile(ftpFol & ePathName, fName, wID, wPassword, False, 100000, True)

                Dim objReader As New System.IO.StreamReader(fName, System.Text.Encoding.Default)
                Do While objReader.EndOfStream <> True
                    colLine.Add(objReader.ReadLine)
                Loop
                objReader.Close()

                q = colLine.Count()

                ProBar.Maximum = q

                ' colLine is fully read before the worker starts, so DoWork and ProgressChanged
                ' see a finished list.
                BackgroundWorker1.RunWorkerAsync()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringDisplay(43))
            ' Closing here still runs FormClosing's prompt, because IsComplete is false.
            Me.Close()
        End Try

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Try

            Dim q As Integer
            Dim aFile, bFile As String

            Dim exPath As String = htpFol & "/Exercises"
            Dim tiPath As String = htpFol & "/Title"

            For Each aFile In colLine
                q += 1
                Dim exLocal As String = LocalPathIn(DocFolderPath & "\Temp" & "\Exercises", aFile)
                My.Computer.Network.DownloadFile(exPath & aFile, exLocal, wID, wPassword)

                ' Cancellation is seen only after the current file finishes, so a cancel waits for
                ' that download.
                If BackgroundWorker1.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' The count is reported, not a percentage; ProgressChanged uses it as both bar
                ' value and colLine index.
                BackgroundWorker1.ReportProgress(q)
                Threading.Thread.Sleep(100)
            Next

            For Each bFile In colTitle
                Dim tiLocal As String = LocalPathIn(DocFolderPath & "\Temp" & "\Title", bFile)
                My.Computer.Network.DownloadFile(tiPath & bFile, tiLocal, wID, wPassword)

                If BackgroundWorker1.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Me.IsError = True
            ' Marking cancel makes RunWorkerCompleted discard Temp and show the error message
            ' instead of copying.
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Returns baseFolder &amp; entry only if it resolves inside baseFolder, otherwise throws. For
    ''' example, entry "/a.txt" resolves to baseFolder\a.txt and passes, while "/../../x" resolves
    ''' two levels up and throws, which DoWork's catch turns into an error cancel.
    ''' </summary>
    Private Shared Function LocalPathIn(ByVal baseFolder As String, ByVal entry As String) As String
        Dim basePath As String = System.IO.Path.GetFullPath(baseFolder).TrimEnd( _
            System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
        Dim target As String = baseFolder & entry
        Dim fullPath As String = System.IO.Path.GetFullPath(target)
        If Not fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
            Throw New System.IO.IOException("Invalid file path: " & entry)
        End If
        Return target
    End Function

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ProBar.Value = e.ProgressPercentage
        ' With five lines and the third file done, the bar shows 3 of 5 and the label shows
        ' colLine's third path.
        lblPro.Text = colLine(e.ProgressPercentage) & fMessage.StringWord(426)
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        lblPro.Text = ""

        ' The exercise list file is removed in every outcome.
        My.Computer.FileSystem.DeleteFile(fName)

        If e.Cancelled = True Then
            If Me.IsError Then
                MessageBox.Show(fMessage.StringWord(434), fMessage.StringDisplay(43))
            Else
                MessageBox.Show(fMessage.StringWord(428), fMessage.StringDisplay(43))
            End If
        Else
            lblPro.Text = fMessage.StringWord(430)

            ' Existing files in DocFolderPath are overwritten by the downloaded copies.
            My.Computer.FileSystem.CopyDirectory(DocFolderPath & "\Temp", DocFolderPath, True)
            MessageBox.Show(fMessage.StringWord(429), fMessage.StringDisplay(43))

            Dim exType As Integer
            ' A sample download records version 1; otherwise the Tag value is stored, which
            ' changes the list chosen on the next click.
            If ePathName = "/pathsamp.txt" Then
                exType = 1
            Else
                exType = CInt(Me.Tag)
            End If
            My.Settings.ExercisesVersion = exType

        End If

        lblPro.Text = fMessage.StringWord(431)
        ' Temp is removed whether the run succeeded or was cancelled.
        My.Computer.FileSystem.DeleteDirectory( _
        DocFolderPath & "\Temp", FileIO.DeleteDirectoryOption.DeleteAllContents)

        Me.IsComplete = True
        Me.Close()

    End Sub

    Private Sub frmDownload_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.IsComplete = False Then
            If MessageBox.Show(fMessage.StringWord(432), _
                        fMessage.StringDisplay(43), _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' Closing waits for the worker: cancel is requested and the form stays open until
                ' RunWorkerCompleted closes it; when idle the form closes at once.
                If BackgroundWorker1.IsBusy = True Then
                    BackgroundWorker1.CancelAsync()
                    e.Cancel = True
                End If
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ProBar.Visible = False

        With fMessage
            lblPro.Text = .StringWord(433)
            btnDL.Text = .StringDisplay(44)
            Me.Text = .StringDisplay(46)
        End With

        rbtAll.Checked = True

        ' If the title list fails, colTitle stays empty and DoWork simply downloads no title
        ' files.
        Try
        'サーバーからデータを得る
        My.Computer.Network.DownloadFile(ftpFol & "/pathtitle.txt", _
                DocFolderPath & "\pathtitle.txt" _
                , wID, wPassword)

        'ファイルの内容（パス）をCollectionに取り込む
        Dim objReader As New System.IO.StreamReader(DocFolderPath & "\pathtitle.txt", System.Text.Encoding.Default)
        Do While objReader.EndOfStream <> True
            colTitle.Add(objReader.ReadLine)
        Loop
        objReader.Close()
        My.Computer.FileSystem.DeleteFile(DocFolderPath & "\pathtitle.txt")
        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringDisplay(43))
        End Try

    End Sub

End Class
