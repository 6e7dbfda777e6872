Public Class ScoreTests
    ' J4: clicking the empty staff opens dlgNew; OK makes an empty score with a chord label per
    ' area, within the trial limits of an unregistered copy.
    <Fact>
    Public Sub NewExerciseFromTheEmptyStaff()
        OnUi(Sub()
                 StartProgram()
                 Score.Bars = 0
                 NewScore(Sub() Click(fMain.picScore, 300, 150))
                 Assert.Equal(4, Score.Bars)
                 Assert.Equal(Score.AreaCount, colChordLabel.Count)
                 Assert.Equal(Score.AreaCount, collblPos.Count)
             End Sub)
    End Sub

    ' J6: moving over an area and clicking the upper staff places a note at that staff position.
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

    ' J7: with the soprano chosen, key 5 enters G4 at the insert point and moves it on.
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
