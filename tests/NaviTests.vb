Public Class NaviTests
    ' J25: the Quick Menu shows a tab for each exercise volume under DocFolderPath and a panel for
    ' its Standard course, marked not registered on this copy.
    <Fact>
    Public Sub QuickMenuListsTheVolumes()
        OnUi(Sub()
                 StartProgram()
                 Dim Saved As String = DocFolderPath
                 DocFolderPath = IO.Path.Combine(IO.Path.GetTempPath(), "dth2-" & Guid.NewGuid().ToString("N"))
                 IO.Directory.CreateDirectory(IO.Path.Combine(DocFolderPath, "Exercises", "Vol1", "01_Standard", "01_Sample"))
                 Try
                     WithDialog(Of frmNavi)(Sub() Forms.frmBase.NaviToolStripBtn.PerformClick(),
                                            Sub(n)
                                                Assert.Equal(1, n.TabControl1.TabPages.Count)
                                                Dim Course As Control = n.TabControl1.TabPages(0).Controls(0).Controls(0)
                                                Assert.Equal("Standard", Course.Controls(0).Text)
                                                Assert.EndsWith(fMessage.StringWord(339), Course.Controls(1).Controls(0).Text)
                                                n.Close()
                                            End Sub)
                 Finally
                     DocFolderPath = Saved
                 End Try
             End Sub)
    End Sub
End Class
