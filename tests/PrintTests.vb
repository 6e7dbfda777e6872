Public Class PrintTests
    ' J26: the print preview lays the score out on A4 pages of the printer (.ci/run sets up CUPS's
    ' PDF printer). The preview takes its page title up to ".hmn" in the score's title.
    <Fact>
    Public Sub PreviewLaysOutThePages()
        OnUi(Sub()
                 StartProgram()
                 NewScore(Nothing, Sub(d) d.txtTitle.Text = "Print.hmn")
                 Forms.frmBase.SopranoToolStripButton.PerformClick()
                 Key(fMain, Keys.D5)
                 Dim Pages As Integer
                 Dim Messages = WithMessageBox(Sub() WithDialog(Of frmPrintPreview)(Sub() Forms.frmBase.ToolStripButtonPrint.PerformClick(),
                                                                                  Sub(p)
                                                                                      Pages = p.pnlPrint.Controls.Count
                                                                                      p.Close()
                                                                                  End Sub))
                 Assert.Empty(Messages)
                 Assert.True(Pages > 0)
             End Sub)
    End Sub
End Class
