Public Class FileTests
    ' A score saved with Save As opens again with its note and chord label; an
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
                 ' The saved exercise gets its panel in the chosen work folder.
                 fIO.SetWorkFolder(IO.Path.GetDirectoryName(Path))
                 Assert.Equal({Path}, fIO.pnlBase.Controls.Cast(Of Control).Select(Function(c) CStr(c.Tag)).ToArray())
                 Assert.True(HoldLine(fIO.pnlBase.Controls(0).Controls.OfType(Of Label)))
                 ' A file too short to read is reported, and the panel and the cursor come back.
                 Dim ShortFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(Path), "Short.hmn")
                 IO.File.WriteAllBytes(ShortFile, {1})
                 Assert.Single(WithMessageBox(Sub() fIO.SetWorkFolder(IO.Path.GetDirectoryName(Path))))
                 Assert.True(fIO.pnlBase.Visible And fIO.Cursor = Cursors.Default)
                 IO.File.Delete(ShortFile)
                 Dim Messages = WithMessageBox(Sub() fIO.OpenFiles(Path))
                 Assert.Equal({fMessage.StringWord(326)}, Messages.ToArray())
                 Assert.Equal({1, 67}, {cNote(1), CInt(cNote.PitchNumber(1))})
                 Assert.Equal(Box.Items(1), CType(colChordLabel(1), ChordLabel).Text)
                 Assert.False(IsLicense)
                 Assert.True(Forms.frmBase.lblAddLicense.Visible)
                 ' A question file is not deleted; only answers are.
                 Assert.Equal({fMessage.StringWord(303)}, WithMessageBox(Sub() Forms.frmBase.DeleteFileToolStripMenuItem.PerformClick()).ToArray())
                 Assert.True(IO.File.Exists(Path))
             End Sub)
    End Sub

    ' The stand-in server's sample, opened after a new exercise was made, opens licensed,
    ' as a sample, and out of the new exercise's edit mode. With the upper voices of its first
    ' area written, Add answer writes Answer\Sample01_01.hmn, graded as in progress, and leaves
    ' the question as it was; the work folder's panel lists it; Replace overwrites that answer;
    ' Delete File removes it.
    <Fact>
    Public Sub AnswerToTheSampleIsAddedReplacedAndDeleted()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Dim Question As String = OpenSample()
                 Dim Asked As Byte() = IO.File.ReadAllBytes(Question)
                 Dim Folder As String = IO.Path.GetDirectoryName(Question)
                 Dim Answer As String = IO.Path.Combine(Folder, "Answer", "Sample01_01.hmn")
                 Assert.True(IsLicense)
                 Assert.False(Forms.frmBase.FreezeToolStripBtn.Visible)
                 fIO.SetWorkFolder(Folder)
                 For Each VoiceKey In {({2, Keys.D1}), ({3, Keys.D3}), ({4, Keys.D8})}
                     Forms.frmBase.Voice_Select(CShort(VoiceKey(0)))
                     Key(fMain, CType(VoiceKey(1), Keys))
                 Next
                 Forms.frmBase.AddAToolStripMenuItem.PerformClick()
                 Assert.True(IO.File.Exists(Answer))
                 Assert.Equal(Asked, IO.File.ReadAllBytes(Question))
                 Assert.Equal({fMessage.StringWord(470), "1"}, {Forms.frmBase.lblMessage.Text, CStr(Score.Answer)})
                 Assert.Equal(2, fIO.pnlBase.Controls(0).Controls.OfType(Of ComboBox).Single().Items.Count)
                 Dim Added As Byte() = IO.File.ReadAllBytes(Answer)
                 Forms.frmBase.Voice_Select(4)
                 Key(fMain, Keys.D8)
                 Forms.frmBase.ReplaceRToolStripMenuItem.PerformClick()
                 Assert.NotEqual(Added, IO.File.ReadAllBytes(Answer))
                 Assert.Single(IO.Directory.GetFiles(IO.Path.GetDirectoryName(Answer)))
                 WithMessageBox(Sub() Forms.frmBase.DeleteFileToolStripMenuItem.PerformClick(), "OK")
                 Assert.False(IO.File.Exists(Answer))
             End Sub)
    End Sub

    ' A record of frmIO's old (.hm) format with the given fields set, written as FilePut writes it.
    Private Function OldRecord(ByVal TypeName As String, ByVal ParamArray Fields() As Object) As ValueType
        Dim Record As ValueType = Activator.CreateInstance(GetType(frmIO).GetNestedType(TypeName, Reflection.BindingFlags.NonPublic))
        For i As Integer = 0 To Fields.Length - 1 Step 2
            Record.GetType().GetField(CStr(Fields(i))).SetValue(Record, Fields(i + 1))
        Next
        Return Record
    End Function

    ' File > Open takes an old .hm file, also after an exercise at chord-assistant level 1:
    ' its bars, note and chord label come in, and the old-file panel of dlgNew finishes the
    ' import.
    <Fact>
    Public Sub OldHmFileIsImported()
        OnUi(Sub()
                 StartProgram()
                 NewScore(Nothing, Sub(d)
                                       d.chkExercises.Checked = True
                                       d.nudChordAssistant.Value = 1
                                   End Sub)
                 SetEdit(False)
                 Dim Path As String = TempScore("Old.hm")
                 Dim FileNo As Integer = FreeFile()
                 FileOpen(FileNo, Path, OpenMode.Binary, OpenAccess.Write)
                 FilePut(FileNo, OldRecord("OldFileCheck", "AppTitle", "DeskTopHarmony", "FileVersion", 2S))
                 FilePut(FileNo, OldRecord("OldScoreData", "Bars", 4S, "ChordCount", 2S, "TimeChild", 4S, "TimeMother", 4S, "EXName", "Old"))
                 ' A quarter note (old duration 4) on C4 of the upper staff at beat 1, then that beat's chord.
                 FilePut(FileNo, OldRecord("OldNoteProperty", "LabelType", 0S, "AbsTime", 1S, "AbsNoteNum", 20S, "StdNoteNum", 60S, "Caption", "Q", "Tag", "N4", "Visible", True))
                 FilePut(FileNo, OldRecord("OldNoteProperty", "LabelType", 2S, "Tag", "N0001"))
                 FileClose(FileNo)
                 Assert.Equal(New String() {}, WithMessageBox(Sub() WithFileDialog(fIO.OpenFileDialog1, Path, Sub() Forms.frmBase.ToolStripMenuItemOpen.PerformClick())).ToArray())
                 Assert.Equal({"Old", fMessage.StringWord(316)}, {Score.Title, Forms.frmBase.lblMessage.Text})
                 Assert.Equal({1, 39, 60, 16}, {cNote(1), CInt(cNote.Position(1)), CInt(cNote.PitchNumber(1)), Score.AreaCount})
                 Assert.Equal(fMessage.ChordName(1), CType(colChordLabel(1), ChordLabel).Text)
                 Dim Panel As dlgNew = Application.OpenForms.OfType(Of dlgNew).Single(Function(d) d.pnlOldFile.Visible)
                 Assert.Empty(OutsideOf(Panel, Panel.btnOK))
                 Panel.btnOK.PerformClick()
                 Assert.False(Panel.Visible)
             End Sub)
    End Sub
End Class
