Imports DeskTopHarmony2._00

''' <summary>
''' Starts the program once per test run the way its Main does (the default instance
''' My.Forms.frmBase, shown, so frmBase_Load builds every pane), and pumps its messages.
''' </summary>
Friend Module TestApp

    Friend ReadOnly Property Base As frmBase
        Get
            Static Started As Boolean
            If Not Started Then
                Started = True
                DeskTopHarmony2._00.My.MyProject.Forms.frmBase.Show()
                Pump(2500)
            End If
            Return DeskTopHarmony2._00.My.MyProject.Forms.frmBase
        End Get
    End Property

    ''' <summary>Runs the message loop for the given time, so timers and posted events fire.</summary>
    Friend Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Writes the shared sample exercise (Sample flag set, bass given) and opens it.</summary>
    Friend Function OpenSample() As String
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "dth-sample.hmn")
        Dim Tool As New ProcessStartInfo("python3", """" & IO.Path.GetFullPath("../../../../../shared/tools/gen_hmn.py") & """ """ & Path & """") With {.UseShellExecute = False}
        Process.Start(Tool).WaitForExit()
        Dim b = Base
        fIO.OpenFiles(Path)
        Pump(300)
        Return Path
    End Function
End Module
