Public Class PlayTests
    ' J18: play from the top sends the entered soprano notes to the MIDI device (velocity 100),
    ' and the instrument box sends a program change.
    <Fact>
    Public Sub PlayFromTheTopSendsTheNotes()
        Dim Log As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("WINMM_LOG", Log)
        Try
            OnUi(Sub()
                     StartProgram()
                     NewScore()
                     Forms.frmBase.SopranoToolStripButton.PerformClick()
                     Key(fMain, Keys.D5)
                     Key(fMain, Keys.D6)
                     fControl.nudProgramChange.Value = 5
                     fControl.trbTempo.Value = fControl.trbTempo.Maximum
                     Forms.frmBase.ToolStripBtnPlayTop.PerformClick()
                     Dim Until As Date = Now.AddSeconds(20)
                     Do While fControl.TimerPlay.Enabled And Now < Until
                         Application.DoEvents()
                         Threading.Thread.Sleep(10)
                     Loop
                     Assert.False(fControl.TimerPlay.Enabled)
                 End Sub)
            Dim Lines As String() = IO.File.ReadAllLines(Log)
            Assert.Contains("192 5 0", Lines)
            Assert.True(Array.IndexOf(Lines, "144 67 100") >= 0 And Array.IndexOf(Lines, "144 69 100") > Array.IndexOf(Lines, "144 67 100"))
        Finally
            Environment.SetEnvironmentVariable("WINMM_LOG", Nothing)
            IO.File.Delete(Log)
        End Try
    End Sub
End Class
