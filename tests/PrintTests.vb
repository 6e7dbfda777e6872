Public Class PrintTests
    ' The print preview lays the score out on A4 pages of the printer (.ci/run sets up CUPS's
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

    ' Answers Page Setup, opened from the File menu, with the orientation of the given text.
    Private Sub PageSetup(ByVal Orientation As String)
        WithForm(AddressOf IsCommonDialog, Sub() Forms.frmBase.ToolStripMenuPageSetUp.PerformClick(),
                 Sub(d)
                     d.Controls.OfType(Of GroupBox).SelectMany(Function(g) g.Controls.OfType(Of RadioButton)).First(Function(r) r.Text = Orientation).Checked = True
                     d.AcceptButton.PerformClick()
                 End Sub)
    End Sub

    ' Page Setup turns the page to landscape: the preview lays the score out on a landscape
    ' page, and its Print sends that page, in landscape, through the print dialog to the printer;
    ' Portrait again gives the portrait page.
    <Fact>
    Public Sub PageSetupThenPrint()
        OnUi(Sub()
                 StartProgram()
                 NewScore(Nothing, Sub(d) d.txtTitle.Text = "Print.hmn")
                 Dim Heights As New List(Of Integer)
                 Dim Printed As New List(Of Boolean)
                 Dim Record As Printing.PrintPageEventHandler = Sub(s, e) Printed.Add(e.PageSettings.Landscape)
                 AddHandler fPrint.PrintDocument1.PrintPage, Record
                 Try
                     For Each Orientation As String In {"L&andscape", "P&ortrait"}
                         PageSetup(Orientation)
                         WithDialog(Of frmPrintPreview)(Sub() Forms.frmBase.ToolStripButtonPrint.PerformClick(),
                                                        Sub(p)
                                                            Heights.Add(p.pnlPrint.Controls(p.pnlPrint.Controls.Count - 1).Height)
                                                            If Heights.Count = 1 Then WithForm(AddressOf IsCommonDialog, Sub() p.PrintToolStripButton.PerformClick(), Sub(d) d.AcceptButton.PerformClick())
                                                            p.Close()
                                                        End Sub)
                     Next
                 Finally
                     RemoveHandler fPrint.PrintDocument1.PrintPage, Record
                 End Try
                 Assert.Equal({700, 1000}, Heights.ToArray())
                 Assert.Equal({True}, Printed.ToArray())
             End Sub)
    End Sub
End Class
