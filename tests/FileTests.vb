Public Class FileTests
    Private Function TempScore(ByVal Name As String) As String
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "dth2-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Return IO.Path.Combine(Folder, Name)
    End Function

    ' J21, J24 and J19: a score saved with Save As opens again with its note and chord label; an
    ' unknown ID makes it unlicensed, with message 326 and the Add License link.
    <Fact>
    Public Sub SaveAsThenOpenRestoresTheScore()
        OnUi(Sub()
                 StartProgram()
                 NewScore(Nothing, Sub(d) d.chkExercises.Checked = True)
                 Forms.frmBase.SopranoToolStripButton.PerformClick()
                 Key(fMain, Keys.D5)
                 Dim Box As ChordBox = colChordBox(1)
                 Click(colChordLabel(1), 2, 2)
                 Box.SelectedIndex = 1
                 Raise(Box, "DropDownClosed", EventArgs.Empty)
                 Dim Path As String = TempScore("Saved.hmn")
                 ' The question whether to save unfrozen notes is answered OK.
                 WithMessageBox(Sub() WithFileDialog(fIO.SaveFileDialog1, Path, Sub() Forms.frmBase.ToolStripMenuItemSaveAs.PerformClick()), "OK")
                 Assert.True(IO.File.Exists(Path))
                 ' J24: the saved exercise gets its panel in the chosen work folder.
                 fIO.SetWorkFolder(IO.Path.GetDirectoryName(Path))
                 Assert.Equal({Path}, fIO.pnlBase.Controls.Cast(Of Control).Select(Function(c) CStr(c.Tag)).ToArray())
                 Dim Messages = WithMessageBox(Sub() fIO.OpenFiles(Path))
                 Assert.Equal({fMessage.StringWord(326)}, Messages.ToArray())
                 Assert.Equal({1, 67}, {cNote(1), CInt(cNote.PitchNumber(1))})
                 Assert.Equal(Box.Items(1), CType(colChordLabel(1), ChordLabel).Text)
                 Assert.False(IsLicense)
                 Assert.True(Forms.frmBase.lblAddLicense.Visible)
                 ' J23: a question file is not deleted; only answers are.
                 Assert.Equal({fMessage.StringWord(303)}, WithMessageBox(Sub() Forms.frmBase.DeleteFileToolStripMenuItem.PerformClick()).ToArray())
                 Assert.True(IO.File.Exists(Path))
             End Sub)
    End Sub
End Class
