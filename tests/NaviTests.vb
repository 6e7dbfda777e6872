''' <summary>
''' Builds a throwaway exercise tree under a temporary DocFolderPath, clicks through the Quick Menu
''' from course to stage row to stage, and puts the old path back afterwards so later tests see the
''' real folder.
''' </summary>
Public Class NaviTests
    ' The Quick Menu shows a tab for each exercise volume under DocFolderPath and a panel for
    ' its Standard course, marked not registered on this copy. Clicking down to the sample's
    ' tenth stage, one with a four-letter title, opens that folder as the work folder.
    <Fact>
    Public Sub QuickMenuListsTheVolumes()
        OnUi(Sub()
                 StartProgram()
                 Dim Saved As String = DocFolderPath
                 ' A fresh GUID-named folder holds only Vol1, which is why exactly one tab is
                 ' expected.
                 DocFolderPath = IO.Path.Combine(IO.Path.GetTempPath(), "dth2-" & Guid.NewGuid().ToString("N"))
                 Dim Sample As String = IO.Path.Combine(DocFolderPath, "Exercises", "Vol1", "01_Standard", "01_Sample")
                 For Each Stage As String In {"01_Stage1", "02_Stage2", "03_Stage3", "04_Stage4", "05_Stage5", "06_Stage6", "07_Stage7", "08_Stage8", "09_Stage9", "10_Last"}
                     IO.Directory.CreateDirectory(IO.Path.Combine(Sample, Stage))
                 Next
                 Try
                     WithDialog(Of frmNavi)(Sub() Forms.frmBase.NaviToolStripBtn.PerformClick(),
                                            Sub(n)
                                                Assert.Equal(1, n.TabControl1.TabPages.Count)
                                                Dim Course As Control = n.TabControl1.TabPages(0).Controls(0).Controls(0)
                                                Assert.Equal("Standard", Course.Controls(0).Text)
                                                Assert.EndsWith(fMessage.StringWord(339), Course.Controls(1).Controls(0).Text)
                                                ' A function rather than a list, so each call
                                                ' re-reads the rows after a click has changed them;
                                                ' ordering by Top makes the indexes follow screen
                                                ' order.
                                                Dim Rows = Function() n.TabControl1.TabPages(0).Controls.OfType(Of FlowLayoutPanel).OrderBy(Function(f) f.Top).ToList()
                                                Raise(Course, "Click", EventArgs.Empty)
                                                Raise(Rows()(1).Controls(0), "Click", EventArgs.Empty)
                                                ' The zero-based index 9 picks the tenth stage,
                                                ' 10_Last.
                                                Dim Tenth As Control = Rows()(2).Controls(9)
                                                Raise(Tenth, "Click", EventArgs.Empty)
                                                ' The stage's folder path is read from the Tag of
                                                ' its first child control.
                                                Assert.Equal(CStr(Tenth.Controls(0).Tag), User.WorkFolder)
                                                n.Close()
                                            End Sub)
                 Finally
                     ' Runs even when an assertion fails.
                     DocFolderPath = Saved
                 End Try
             End Sub)
    End Sub
End Class
