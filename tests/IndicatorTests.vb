Public Class IndicatorTests
    ' The indicator's button, inside the closed window, opens and closes the score
    ' information, held whole in the opened window, and the chord window below returns to its
    ' place; the voice label, shown whole with its text, ends keyboard entry when clicked; the
    ' window's panel shows both.
    <Fact>
    Public Sub IndicatorPanelAndVoiceLabel()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Dim Closed As Integer = fIndicator.Height
                 Dim Chord As Rectangle = fChord.Bounds
                 Assert.Empty(OutsideOf(fIndicator, fIndicator.btnOpen))
                 fIndicator.btnOpen.PerformClick()
                 Assert.True(fIndicator.pnlInfo.Visible)
                 Assert.Empty(OutsideOf(fIndicator, fIndicator.pnlInfo, fIndicator.lblFilePath))
                 Assert.True(HoldLine({fIndicator.lblTitle, fIndicator.lblBars, fIndicator.lblExercises}))
                 fIndicator.btnOpen.PerformClick()
                 Assert.Equal(Closed, fIndicator.Height)
                 Assert.Equal(Chord, fChord.Bounds)
                 Forms.frmBase.SopranoToolStripButton.PerformClick()
                 Assert.True(CurInsertArea > 0)
                 Assert.Empty(OutsideOf(fIndicator, fIndicator.lblVoice))
                 Assert.Empty(OutsideOf(fIndicator.Parent, fIndicator.btnOpen, fIndicator.lblVoice))
                 Assert.True(HoldLine({fIndicator.lblVoice}))
                 Raise(fIndicator.lblVoice, "Click", EventArgs.Empty)
                 Assert.Equal({0, 0}, {CurInsertArea, CInt(fIndicator.lblVoice.Tag)})
             End Sub)
    End Sub
End Class
