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

    ' Windows Forms' own print and page setup dialogs.
    Private Function IsCommonDialog(ByVal Open As Form) As Boolean
        Return Open.GetType().Name = "DialogForm"
    End Function

    ' J26: Page Setup turns the page to landscape, and Print in the preview sends the score's page,
    ' in landscape, through the print dialog to the printer.
    <Fact>
    Public Sub PageSetupThenPrint()
        OnUi(Sub()
                 StartProgram()
                 NewScore(Nothing, Sub(d) d.txtTitle.Text = "Print.hmn")
                 WithForm(AddressOf IsCommonDialog, Sub() Forms.frmBase.ToolStripMenuPageSetUp.PerformClick(),
                          Sub(d)
                              d.Controls.OfType(Of GroupBox).SelectMany(Function(g) g.Controls.OfType(Of RadioButton)).First(Function(r) r.Text = "L&andscape").Checked = True
                              d.AcceptButton.PerformClick()
                          End Sub)
                 Dim Printed As New List(Of Boolean)
                 Dim Record As Printing.PrintPageEventHandler = Sub(s, e) Printed.Add(e.PageSettings.Landscape)
                 AddHandler fPrint.PrintDocument1.PrintPage, Record
                 Try
                     WithDialog(Of frmPrintPreview)(Sub() Forms.frmBase.ToolStripButtonPrint.PerformClick(),
                                                    Sub(p)
                                                        WithForm(AddressOf IsCommonDialog, Sub() p.PrintToolStripButton.PerformClick(), Sub(d) d.AcceptButton.PerformClick())
                                                        p.Close()
                                                    End Sub)
                 Finally
                     RemoveHandler fPrint.PrintDocument1.PrintPage, Record
                     fPrint.PrintDocument1.DefaultPageSettings.Landscape = False
                 End Try
                 Assert.Equal({True}, Printed.ToArray())
             End Sub)
    End Sub
End Class
