Imports System.Reflection
Imports DeskTopHarmony2._00

<Collection("Module1")>
Public Class OptionsTests

    ''' <summary>
    ''' Options > OK stores the correction options in User.StrBoolean1, Exit's SaveConfig writes
    ''' User2.cfg and the next start's frmBase_Load reads each option back from its own digit.
    ''' </summary>
    <Fact>
    Public Sub CorrectionOptionsSurviveARestart()
        Dim b = TestApp.Base
        TestApp.OpenSample()
        For Each Ticked As String In {"56Limit", "CrossNote"}
            Dim Options As New DlgOption
            Options.Show()
            Options.chkW35Note.Checked = False
            Options.chkOverInterval.Checked = False
            Options.chk6to1.Checked = False
            Options.chk56LImit.Checked = (Ticked = "56Limit")
            Options.chkCrossNote.Checked = (Ticked = "CrossNote")
            Options.OK_Button.PerformClick()
            b.SaveConfig()

            UserPlus.Limit56Down = Not UserPlus.Limit56Down
            UserPlus.CrossNote = Not UserPlus.CrossNote
            GetType(frmBase).GetMethod("frmBase_Load", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, {b, EventArgs.Empty})
            TestApp.Pump(200)

            Assert.Equal(Ticked = "56Limit", UserPlus.Limit56Down)
            Assert.Equal(Ticked = "CrossNote", UserPlus.CrossNote)
            Assert.False(UserPlus.w35Note Or UserPlus.OverInterval Or UserPlus.Chord6to1)
        Next
    End Sub
End Class
