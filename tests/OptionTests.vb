Public Class OptionTests
    ' J27 and J1: Options set the musical language and the creator ID, and SaveConfig writes them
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
                 Forms.frmBase.SaveConfig()
                 Dim Saved As UserData
                 Dim FileNo As Integer = FreeFile()
                 FileOpen(FileNo, Application.UserAppDataPath & "\User2.cfg", OpenMode.Binary, OpenAccess.Read)
                 FileGet(FileNo, Saved)
                 FileClose(FileNo)
                 Assert.Equal({"Teacher", "0"}, {Saved.Copyright, CStr(Saved.LanguageMusical)})
                 User.LanguageMusical = 1
             End Sub)
    End Sub
End Class
