Public Class PlayTests
    ' The play controls open from frmControl's own button (inside the closed docked window);
    ' with the fastest tempo, the guitar and the soprano alone, play from the top sends the program
    ' change and the entered soprano notes (velocity 100) to the MIDI device, and not the bass.
    ' Closing the controls returns the file list below them to its place.
    <Fact>
    Public Sub PlayFromTheTopSendsTheNotes()
        Dim Log As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("WINMM_LOG", Log)
        Try
            OnUi(Sub()
                     StartProgram()
                     NewScore()
                     Forms.frmBase.BassToolStripButton.PerformClick()
                     Key(fMain, Keys.D1)
                     Forms.frmBase.SopranoToolStripButton.PerformClick()
                     Key(fMain, Keys.D5)
                     Key(fMain, Keys.D6)
                     Assert.Equal(3, colNotes.Count)
                     Assert.Empty(OutsideOf(fControl, fControl.btnOpen))
                     Dim Files As Rectangle = fIO.Bounds
                     fControl.btnOpen.PerformClick()
                     Assert.True(fControl.pnlTempo.Visible)
                     ' The opened panels lie wholly inside the window, which fills its column.
                     Assert.Empty(OutsideOf(fControl, fControl.pnlTempo, fControl.pnlInstruments, fControl.pnlSolo))
                     fControl.trbTempo.Value = fControl.trbTempo.Maximum
                     Raise(fControl.trbTempo, "Scroll", EventArgs.Empty)
                     fControl.cmbInst.SelectedIndex = 3
                     fControl.btnSolo4.PerformClick()
                     Forms.frmBase.ToolStripBtnPlayTop.PerformClick()
                     Dim Until As Date = Now.AddSeconds(20)
                     Do While fControl.TimerPlay.Enabled And Now < Until
                         Application.DoEvents()
                         Threading.Thread.Sleep(10)
                     Loop
                     Assert.False(fControl.TimerPlay.Enabled)
                     Assert.Equal("BPM=240", fControl.lblTempo.Text)
                     fControl.btnSolo4.PerformClick()
                     fControl.btnOpen.PerformClick()
                     Assert.Equal(Files, fIO.Bounds)
                 End Sub)
            Dim Lines As String() = IO.File.ReadAllLines(Log)
            Assert.Contains("192 24 0", Lines)
            Assert.True(Array.IndexOf(Lines, "144 67 100") >= 0 And Array.IndexOf(Lines, "144 69 100") > Array.IndexOf(Lines, "144 67 100"))
            Assert.DoesNotContain(Lines, Function(l) l.StartsWith("144 ") And l.EndsWith(" 100") And l <> "144 67 100" And l <> "144 69 100")
        Finally
            Environment.SetEnvironmentVariable("WINMM_LOG", Nothing)
            IO.File.Delete(Log)
        End Try
    End Sub
End Class
