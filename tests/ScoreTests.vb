Public Class ScoreTests
    ' Clicking the empty staff opens dlgNew; OK makes an empty score with a chord label per
    ' area, within the trial limits of an unregistered copy.
    <Fact>
    Public Sub NewExerciseFromTheEmptyStaff()
        OnUi(Sub()
                 StartProgram()
                 Score.Bars = 0
                 Dim Outside As String() = Nothing
                 NewScore(Sub() Click(fMain.picScore, 300, 150), Sub(d) Outside = OutsideOf(d, d.txtCopyright, d.txtID, d.OK_Button))
                 Assert.Empty(Outside)
                 Assert.Equal(4, Score.Bars)
                 Assert.Equal(Score.AreaCount, colChordLabel.Count)
                 Assert.Equal(Score.AreaCount, collblPos.Count)
             End Sub)
    End Sub

    ' A note entered with the mouse on staff position Position of Area; returns its index.
    Private Function MouseNote(ByVal Area As Integer, ByVal Position As Short) As Integer
        ClickNote(NotesAreaX(Area), PositionY(Position, 1))
        Return MaxNotesIndex
    End Function

    Private Sub ClickNote(ByVal X As Single, ByVal Y As Single, Optional ByVal Button As MouseButtons = MouseButtons.Left)
        Raise(fMain.picScore, "MouseMove", New MouseEventArgs(MouseButtons.None, 0, CInt(X), CInt(Y), 0))
        Click(fMain.picScore, CInt(X), CInt(Y), Button)
    End Sub

    ' A soprano note entered with the keyboard at the insert point; returns its index.
    Private Function SopranoKey(ByVal Key As Keys) As Integer
        If fIndicator.lblVoice.Tag <> 4 Then Forms.frmBase.SopranoToolStripButton.PerformClick()
        TestProgram.Key(fMain, Key)
        Return MaxNotesIndex
    End Function

    ' A note entered without a chosen voice stays unvoiced until its voice button is pressed.
    <Fact>
    Public Sub VoiceButtonGivesUnvoicedNotesTheirVoice()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Forms.frmBase.FinishKeyPress()
                 Dim n As Integer = MouseNote(1, 45)
                 Assert.True(cNote.Voice(n) <= 0)
                 Forms.frmBase.SopranoToolStripButton.PerformClick()
                 Assert.Equal(4S, cNote.Voice(n))
             End Sub)
    End Sub

    ' The selected note is raised a half step, then deleted.
    <Fact>
    Public Sub SharpThenDeleteTheSelectedNote()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Dim n As Integer = SopranoKey(Keys.D5)
                 Forms.frmBase.SharpToolStripButton.PerformClick()
                 Assert.Equal(68S, cNote.PitchNumber(n))
                 Assert.Equal(1, colSharpFlat.Count)
                 Forms.frmBase.ToolStripBtnDelete.PerformClick()
                 Assert.False(cNote.Enabled(n))
             End Sub)
    End Sub

    ' From the note panel: right-clicking a note opens frmPanel, whose Delete deletes the note
    ' and closes the panel, and the program goes on.
    <Fact>
    Public Sub NotePanelDeletesTheNote()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Dim n As Integer = SopranoKey(Keys.D5)
                 ClickNote(cNote.LocationX(n), cNote.LocationY(n), MouseButtons.Right)
                 Dim Panel As frmPanel = Application.OpenForms.OfType(Of frmPanel).Single()
                 Click(Panel.Controls.OfType(Of Label).Single(Function(l) CStr(l.Tag) = "Delete"), 2, 2)
                 Assert.False(cNote.Enabled(n))
                 Assert.True(Panel.IsDisposed)
             End Sub)
    End Sub

    ' A clicked note is tied to the next note of its voice and pitch, and untied again. A
    ' soprano tie bends above its notes and an alto tie below them.
    <Fact>
    Public Sub TieAndUntie()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Dim First As Integer = SopranoKey(Keys.D5)
                 Dim Second As Integer = SopranoKey(Keys.D5)
                 ClickNote(cNote.LocationX(First), cNote.LocationY(First))
                 Assert.Equal(First, CurNoteIndex)
                 Forms.frmBase.TieToolStripButton.PerformClick()
                 Assert.True(cNote.TieIndex(First) > 0)
                 Assert.Equal(cNote.TieIndex(First), cNote.TieIndexPre(Second))
                 Assert.Equal(-1S, Tie.ULt(cNote.TieIndex(First)))
                 Forms.frmBase.TieToolStripButton.PerformClick()
                 Assert.Equal(0, cNote.TieIndex(First))
                 Forms.frmBase.AltoToolStripButton.PerformClick()
                 Key(fMain, Keys.D3)
                 Dim Alto As Integer = MaxNotesIndex
                 Key(fMain, Keys.D3)
                 ClickNote(cNote.LocationX(Alto), cNote.LocationY(Alto))
                 Forms.frmBase.TieToolStripButton.PerformClick()
                 Assert.Equal(1S, Tie.ULt(cNote.TieIndex(Alto)))
             End Sub)
    End Sub

    ' A lone automatic note lasts to the end of its bar (2/2); a fixed-length one keeps one
    ' slot (the insert point is set by clicking the position label of area 3).
    <Fact>
    Public Sub FixedOrAutomaticLength()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Dim Auto As Integer = SopranoKey(Keys.D5)
                 Forms.frmBase.FixToolStripButton.PerformClick()
                 Click(collblPos(3), 2, 2)
                 Dim Fixed As Integer = SopranoKey(Keys.D6)
                 Assert.Equal({1.0F, 0.5F}, {cNote.Duration(Auto), cNote.Duration(Fixed)})
                 Forms.frmBase.FixToolStripButton.PerformClick()
             End Sub)
    End Sub

    ' An exercise's notes are frozen and unfrozen, then Initial Edit shortens it to 3 bars and
    ' puts the notes back on the new layout; a note of bar 4 is disabled, also when OK is first
    ' refused for an empty ID, and the pointer goes on over the shorter score.
    <Fact>
    Public Sub FreezeUnfreezeAndInitialEdit()
        OnUi(Sub()
                 StartProgram()
                 NewScore(Nothing, Sub(d) d.chkExercises.Checked = True)
                 Key(fMain, Keys.X)
                 Dim n As Integer = MaxNotesIndex
                 Click(collblPos(7), 2, 2)
                 Key(fMain, Keys.X)
                 Dim Past As Integer = MaxNotesIndex
                 Dim HoverAt As New MouseEventArgs(MouseButtons.None, 0, CInt(NotesAreaX(7)), CInt(PositionY(45, 1)), 0)
                 Dim Hover = Sub() Raise(fMain.picScore, "MouseMove", HoverAt)
                 Hover()
                 Forms.frmBase.FreezeToolStripBtn.PerformClick()
                 Assert.True(cNote.Locked(n))
                 Assert.False(Score.UnLock)
                 Forms.frmBase.FreezeToolStripBtn.PerformClick()
                 Assert.False(cNote.Locked(n))
                 Dim Shown = WithMessageBox(Sub() WithDialog(Of dlgNew)(Sub() Forms.frmBase.EditToolStripBtn.PerformClick(),
                                                                        Sub(d)
                                                                            d.nudBars.Value = 3
                                                                            d.txtID.Text = ""
                                                                            d.OK_Button.PerformClick()
                                                                            d.txtID.Text = "Teacher1"
                                                                            d.OK_Button.PerformClick()
                                                                        End Sub), "OK", "OK", "OK")
                 Assert.Equal(fMessage.StringWord(460), Shown(1))
                 Assert.Equal(3, Score.Bars)
                 Assert.False(cNote.Enabled(Past))
                 Hover()
                 Assert.Equal(Score.AreaCount, collblPos.Count)
                 Assert.True(cNote.Enabled(n))
                 Assert.Equal(NotesAreaX(1), cNote.LocationX(n))
                 Assert.Equal(10S, cNote.Position(n))
             End Sub)
    End Sub

    ' In the sample exercise, whose Modulation flag is set, the indicator's key-change label
    ' shows its whole text; right-clicking a chord label offers the keys; choosing G major from
    ' area 3 on changes the key there, shows it, and spells F as F sharp; choosing it again keeps
    ' it shown.
    <Fact>
    Public Sub ChangeKeyFromAnArea()
        OnUi(Sub()
                 StartProgram()
                 OpenSample()
                 With fIndicator.lblCKey
                     Assert.True(.Visible And TextRenderer.MeasureText(.Text, .Font).Width <= .ClientSize.Width)
                 End With
                 Click(colChordLabel(3), 2, 2, MouseButtons.Right)
                 Dim KeyBox As ComboBox = colKeyBox(3)
                 Assert.True(KeyBox.Visible)
                 Assert.Equal(10, KeyBox.Items.Count)
                 KeyBox.SelectedIndex = 4
                 Raise(KeyBox, "DropDownClosed", EventArgs.Empty)
                 Assert.Equal({0S, 1S, 1S}, {Score.Tonality(2), Score.Tonality(3), Score.Tonality(Score.AreaCount)})
                 Assert.True(CType(colKeyLabel(3), Label).Visible)
                 Assert.Equal({77S, 78S}, {GetPitchNumber(49, False, 2), GetPitchNumber(49, False, 3)})
                 ' Choosing G major there again keeps the key change shown.
                 Click(colChordLabel(3), 2, 2, MouseButtons.Right)
                 KeyBox.SelectedIndex = 4
                 Raise(KeyBox, "DropDownClosed", EventArgs.Empty)
                 Assert.True(CType(colKeyLabel(3), Label).Visible)
             End Sub)
    End Sub

    ' Without chord assistance a chord label lists every chord; at level 1 in an exercise
    ' with a given bass only the chords over the area's bass (C). The menus set both levels.
    <Fact>
    Public Sub AssistantAndCorrectionLevels()
        OnUi(Sub()
                 StartProgram()
                 NewScore(Nothing, Sub(d)
                                       d.chkExercises.Checked = True
                                       d.rbtExeBass.Checked = True
                                   End Sub)
                 Forms.frmBase.NoAssistNToolStripMenuItem.PerformClick()
                 Forms.frmBase.PackagePToolStripMenuItem.PerformClick()
                 Assert.Equal({0D, 1D}, {Forms.frmBase.nudChordAssistant.Value, Forms.frmBase.nudCorrection.Value})
                 Click(colChordLabel(1), 2, 2)
                 Assert.Equal(colChords.Count + 1, CType(colChordBox(1), ChordBox).Items.Count)
                 Forms.frmBase.LowLevelAssistLToolStripMenuItem.PerformClick()
                 For Each VoiceKey In {({1, Keys.D1}), ({2, Keys.D5}), ({3, Keys.D3}), ({4, Keys.D8})}
                     Forms.frmBase.Voice_Select(CShort(VoiceKey(0)))
                     Key(fMain, CType(VoiceKey(1), Keys))
                 Next
                 Click(colChordLabel(1), 2, 2)
                 Dim Listed As Integer = CType(colChordBox(1), ChordBox).Items.Count - 1
                 Assert.InRange(Listed, 1, colChords.Count - 1)
                 For k As Integer = 1 To Listed
                     Assert.Equal(0S, CType(colChords(CStr(colBoxItem(k))), Chord)(0))
                 Next
             End Sub)
    End Sub

    ' The placement rules: a soprano key below the soprano's range enters nothing, and a mouse note
    ' that would be an alto above the soprano is refused with its message.
    <Fact>
    Public Sub PlacementRulesRefuseBadNotes()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 SopranoKey(Keys.A)
                 Assert.Equal(0, colNotes.Count)
                 SopranoKey(Keys.D5)
                 Forms.frmBase.FinishKeyPress()
                 MouseNote(1, 45)
                 Assert.Equal(1, colNotes.Count)
                 Assert.Equal(fMessage.StringWord(204), Forms.frmBase.lblMessage.Text)
             End Sub)
    End Sub

    ' Moving over an area and clicking the upper staff places a note at that staff position.
    <Fact>
    Public Sub MouseEntersANoteAtThePointedPitch()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Dim X As Integer = CInt(NotesAreaX(1)), Y As Integer = CInt(PositionY(45, 1))
                 Raise(fMain.picScore, "MouseMove", New MouseEventArgs(MouseButtons.None, 0, X, Y, 0))
                 Click(fMain.picScore, X, Y)
                 Assert.Equal(1, colNotes.Count)
                 Assert.Equal(1, cNote(1))
                 Assert.Equal(45S, cNote.Position(1))
                 Assert.Equal(71S, cNote.PitchNumber(1))
             End Sub)
    End Sub

    ' A press of Up, Right or Space reaches frmMain through the key pre-processing
    ' once: the selected note goes one staff step up, the insert point one area on, and the music
    ' starts.
    <Fact>
    Public Sub KeyPressActsOnce()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Dim n As Integer = SopranoKey(Keys.D5)
                 Dim Position As Short = cNote.Position(n), Area As Integer = CurInsertArea
                 Press(fMain, Keys.Up)
                 Press(fMain, Keys.Right)
                 Press(fMain, Keys.Space)
                 Dim Playing As Boolean = fControl.TimerPlay.Enabled
                 Forms.frmBase.ToolStripBtnStop.PerformClick()
                 Assert.Equal({Position + 1, Area + 1}, {CInt(cNote.Position(n)), CurInsertArea})
                 Assert.True(Playing)
             End Sub)
    End Sub

    ' With the soprano chosen, key 5 enters G4 at the insert point and moves it on.
    <Fact>
    Public Sub KeyboardEntersTheChosenVoice()
        OnUi(Sub()
                 StartProgram()
                 NewScore()
                 Forms.frmBase.SopranoToolStripButton.PerformClick()
                 Dim Area As Integer = CurInsertArea
                 Key(fMain, Keys.D5)
                 Assert.Equal(1, colNotes.Count)
                 Assert.Equal(Area, cNote(1))
                 Assert.Equal(4S, cNote.Voice(1))
                 Assert.Equal(67S, cNote.PitchNumber(1))
                 Assert.NotEqual(Area, CurInsertArea)
             End Sub)
    End Sub
End Class
