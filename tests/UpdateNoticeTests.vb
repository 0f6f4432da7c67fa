Imports System.Reflection
Imports DeskTopHarmony2._00

<Collection("Module1")>
Public Class UpdateNoticeTests

    ''' <summary>
    ''' The start-up check (VerCheck) against the vendor-host stand-in, stubs/vendor-web/serve.sh,
    ''' which /etc/hosts points at this machine: a file that cannot be read is still removed, a
    ''' newer version gives notice 423, a new title under the same version is shown in blue, and
    ''' with no server the start goes on.
    ''' </summary>
    <Fact>
    Public Sub StartReadsTheVersionFileFromTheVendorHost()
        Dim b = TestApp.Base
        Dim VerCheck As MethodInfo = GetType(frmBase).GetMethod("VerCheck", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "vendor-web")
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "dth2"))
        Dim VersionFile As String = IO.Path.Combine(Folder, "dth2", "versionj.txt")
        Dim Server As Process = Process.Start(New ProcessStartInfo("sh", IO.Path.GetFullPath("../../../../stubs/vendor-web/serve.sh") & " " & Folder) With {.UseShellExecute = False})
        Try
            For Attempt As Integer = 1 To 50
                Try
                    Using Probe As New Net.Sockets.TcpClient("127.0.0.1", 80)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    TestApp.Pump(200)
                End Try
            Next
            ' A version file with a line that is no number is still taken away, so the next check
            ' can fetch the file again.
            IO.File.WriteAllText(VersionFile, "x" & vbLf)
            VerCheck.Invoke(b, Nothing)
            DeskTopHarmony2._00.My.MySettings.Default.WebMessage = "Old title"
            DeskTopHarmony2._00.My.MySettings.Default.UpdateDisplay = 0
            IO.File.WriteAllText(VersionFile, "2" & vbLf & "1" & vbLf & "0" & vbLf & "0" & vbLf & "0" & vbLf & "Old title" & vbLf)
            VerCheck.Invoke(b, Nothing)
            Assert.Equal(fMessage.StringWord(423), b.lblMessage.Text)

            IO.File.WriteAllText(VersionFile, "2" & vbLf & "0" & vbLf & "0" & vbLf & "0" & vbLf & "0" & vbLf & "New title" & vbLf)
            VerCheck.Invoke(b, Nothing)
            Assert.Equal("New title", b.lblMessage.Text)
            Assert.Equal(Color.Blue, b.lblMessage.ForeColor)
        Finally
            Server.Kill()
            Server.WaitForExit()
        End Try
        ' With no server the check ends in its own Catch and the start goes on, with nothing new
        ' to announce.
        VerCheck.Invoke(b, Nothing)
        Assert.NotEqual(Color.Blue, b.lblMessage.ForeColor)
    End Sub
End Class
