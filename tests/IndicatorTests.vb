Public Class IndicatorTests
    ' J31: the indicator's button opens and closes the score information; clicking the voice label
    ' ends keyboard entry.
    <Fact>
    Public Sub IndicatorPanelAndVoiceLabel()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Dim Closed As Integer = fIndicator.Height
                 Assert.True(fIndicator.ClientRectangle.IntersectsWith(fIndicator.btnOpen.Bounds))
                 fIndicator.btnOpen.PerformClick()
                 Assert.True(fIndicator.pnlInfo.Visible And fIndicator.Height = 200)
                 Assert.True(HoldLine({fIndicator.lblTitle, fIndicator.lblBars, fIndicator.lblExercises}))
                 fIndicator.btnOpen.PerformClick()
                 Assert.Equal(Closed, fIndicator.Height)
                 Forms.frmBase.SopranoToolStripButton.PerformClick()
                 Assert.True(CurInsertArea > 0)
                 Raise(fIndicator.lblVoice, "Click", EventArgs.Empty)
                 Assert.Equal({0, 0}, {CurInsertArea, CInt(fIndicator.lblVoice.Tag)})
             End Sub)
    End Sub
End Class
