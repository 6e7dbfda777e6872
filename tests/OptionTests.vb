Public Class OptionTests
    ' Options set the musical language and the creator ID, and SaveConfig writes them
    ' to User2.cfg, from which the next start reads them.
    <Fact>
    Public Sub OptionsAreKeptInUser2Cfg()
        OnUi(Sub()
                 StartProgram()
                 WithDialog(Of DlgOption)(Sub() Forms.frmBase.OptionOToolStripMenuItem.PerformClick(),
                                          Sub(d)
                                              d.cmbMusical.SelectedIndex = 0
                                              d.txtCreator.Text = "Teacher"
                                              d.OK_Button.PerformClick()
                                          End Sub)
                 Assert.Equal(0S, User.LanguageMusical)
                 Dim Saved As UserData = SavedUser()
                 Assert.Equal({"Teacher", "0"}, {Saved.Copyright, CStr(Saved.LanguageMusical)})
                 User.LanguageMusical = 1
             End Sub)
    End Sub
End Class
