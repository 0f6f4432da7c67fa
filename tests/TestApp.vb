Imports System.Reflection
Imports DeskTopHarmony2._00

''' <summary>
''' Every test shares the program's Module1 state, so all test classes are in this one
''' collection (run one at a time), and the program is started before the first of them.
''' </summary>
<CollectionDefinition("Module1")>
Public Class Module1Collection
    Implements ICollectionFixture(Of StartedProgram)
End Class

Public Class StartedProgram
    Public Sub New()
        TestApp.Base.Select()
    End Sub
End Class

''' <summary>
''' Starts the program once per test run the way its Main does (the default instance
''' My.Forms.frmBase, shown, so frmBase_Load builds every pane and TimerStart runs the start-up
''' check), and pumps its messages. Modal message boxes are closed as they appear, their texts
''' kept in Dialogs.
''' </summary>
Friend Module TestApp

    Friend ReadOnly Dialogs As New List(Of String)
    ''' <summary>The button that answers the next message box; the boxes after it are cancelled.</summary>
    Friend NextAnswer As DialogResult = DialogResult.Cancel
    Private WithEvents Closer As New Timer With {.Interval = 100}

    Friend ReadOnly Property Base As frmBase
        Get
            Static Started As Boolean
            If Not Started Then
                Started = True
                ' The test host is not the program's StartupPath, so the first start's copy of the
                ' shipped exercises to the documents folder is done here.
                My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Exercises"), _
                    IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "DeskTopHarmony2", "Exercises"), True)
                Closer.Start()
                DeskTopHarmony2._00.My.MyProject.Forms.frmBase.Show()
                ' TimerStart runs the start-up check once, a second after Load, and then stops.
                For Attempt As Integer = 1 To 100
                    Pump(200)
                    If Not DeskTopHarmony2._00.My.MyProject.Forms.frmBase.TimerStart.Enabled Then Exit For
                Next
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

    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Box.GetType().Name = "MessageBoxForm" Then
                Dim Text As FieldInfo = Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dialogs.Add(If(Text Is Nothing, Box.Text, CStr(Text.GetValue(Box))))
                Box.DialogResult = NextAnswer
                NextAnswer = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>Writes the shared sample exercise (Sample flag set, bass given) and opens it.</summary>
    Friend Function OpenSample() As String
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "dth-sample.hmn")
        Dim Tool As New ProcessStartInfo("python3", """" & IO.Path.GetFullPath("../../../../../shared/tools/gen_hmn.py") & """ """ & Path & """") With {.UseShellExecute = False}
        Process.Start(Tool).WaitForExit()
        Base.Select()
        fIO.OpenFiles(Path)
        Pump(300)
        Return Path
    End Function
End Module
