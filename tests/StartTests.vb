Public Class StartTests
    ' The program starts with its child windows and an empty staff.
    <Fact>
    Public Sub StartShowsTheWindowsAndAnEmptyStaff()
        OnUi(Sub()
                 StartProgram()
                 Assert.True(fMain.Visible And fMessage.Visible And fIndicator.Visible And fControl.Visible And fIO.Visible And fChord.Visible)
                 Assert.NotNull(fMain.picScore.BackgroundImage)
             End Sub)
    End Sub

    ' The start guide's check box sets both flags that VerCheck tests, and SaveConfig keeps
    ' them in User2.cfg for the next start.
    <Fact>
    Public Sub GuideCheckBoxIsKeptForTheNextStart()
        OnUi(Sub()
                 StartProgram()
                 User.NoStartUp = False
                 User.NoHowToDisplay = False
                 WithDialog(Of frmStart)(Sub() Forms.frmStart.ShowDialog(),
                                         Sub(f)
                                             f.chkNoStart.Checked = True
                                             f.btnClose.PerformClick()
                                         End Sub)
                 Dim Saved As UserData = SavedUser()
                 Assert.True(Saved.NoStartUp And Saved.NoHowToDisplay)
             End Sub)
    End Sub

    ' Help > About shows the program's title, version and copyright, and OK closes it.
    <Fact>
    Public Sub AboutBoxShowsTheProgram()
        OnUi(Sub()
                 StartProgram()
                 Dim About As AboutBox1 = WithDialog(Of AboutBox1)(Sub() Forms.frmBase.AboutAToolStripMenuItem.PerformClick(),
                                                                  Sub(a)
                                                                      Assert.Equal({"DeskTopHarmony2", fMessage.StringDisplay(59) & "2.0.0.0"}, {a.LabelTitle.Text, a.LabelVersion.Text})
                                                                      Assert.Contains("Copyright", a.LabelCopyright.Text)
                                                                      a.OKButton.PerformClick()
                                                                  End Sub)
                 Assert.False(About.Visible)
             End Sub)
    End Sub
End Class
