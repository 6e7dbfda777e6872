''' <summary>
''' The chord table (cChord.Load), the chord trees, the chord box and chord recognition.
''' </summary>
Public Class ChordTests
    ' File > New with only the chords tagged Tags checked in dlgNew's chord tree (C major).
    Private Sub NewExercise(ByVal ParamArray Tags() As String)
        StartProgram()
        NewScore(Nothing, Sub(d)
                              For Each Category As TreeNode In d.trvChord.Nodes
                                  For Each Group As TreeNode In Category.Nodes
                                      For Each Leaf As TreeNode In Group.Nodes
                                          Leaf.Checked = Array.IndexOf(Tags, CStr(Leaf.Tag)) >= 0
                                      Next
                                  Next
                              Next
                          End Sub)
    End Sub

    ' Pixels of the chord window's staff, as the screen shows it, in a chord tone's colour (not
    ' grey, nor the staff's light yellow).
    Private Function TonePixels() As Integer
        Dim Staff As Rectangle = Rectangle.Intersect(fChord.picChord.RectangleToScreen(fChord.picChord.ClientRectangle),
                                                     fChord.RectangleToScreen(Rectangle.FromLTRB(0, fChord.ToolStripChord1.Bottom, fChord.ClientSize.Width, fChord.pnlChord.Top)))
        Dim Count As Integer
        Using Shot As New Bitmap(Staff.Width, Staff.Height)
            Using g As Graphics = Graphics.FromImage(Shot)
                g.CopyFromScreen(Staff.Location, Point.Empty, Staff.Size)
            End Using
            For x As Integer = 0 To Shot.Width - 1
                For y As Integer = 0 To Shot.Height - 1
                    Dim c As Color = Shot.GetPixel(x, y)
                    If Math.Max(c.R, Math.Max(c.G, c.B)) - Math.Min(c.R, Math.Min(c.G, c.B)) > 100 Then Count += 1
                Next
            Next
        End Using
        Return Count
    End Function

    ' The checked chords are loaded and listed in the chord window's tree; a click on one
    ' (a real pointer click, so that the window system handles it) builds it there under its name
    ' and chord symbol, and its tones stay drawn on the window's staff.
    <Fact>
    Public Sub NewExerciseLoadsTheCheckedChordsIntoTheChordTree()
        OnUi(Sub()
                 NewExercise("1", "3", "4", "31")
                 Dim Keys As New List(Of String), Leaves As New List(Of TreeNode)
                 For Each c As Chord In colChords
                     Keys.Add(c.Index)
                 Next
                 For Each Category As TreeNode In fChord.tvwChord.Nodes
                     For Each Group As TreeNode In Category.Nodes
                         For Each Leaf As TreeNode In Group.Nodes
                             Leaves.Add(Leaf)
                         Next
                     Next
                 Next
                 Assert.Equal({"1", "3", "4", "31"}, Keys.ToArray())
                 Assert.Equal({"1", "3", "4", "31"}, Leaves.ConvertAll(Function(n) CStr(n.Tag)).ToArray())
                 Leaves(3).EnsureVisible()
                 fChord.picChord.Refresh()
                 Cursor.Position = fChord.tvwChord.PointToScreen(New Point(Leaves(3).Bounds.Left + 4, Leaves(3).Bounds.Top + Leaves(3).Bounds.Height \ 2))
                 Process.Start("xdotool", "click 1").WaitForExit()
                 Pump(500)
                 Assert.Equal({fMessage.ChordName(31), "G7"}, {fChord.ToolStriplblName.Text, fChord.ToolStriplblChordName.Text})
                 Assert.True(TonePixels() > 0)
             End Sub)
    End Sub

    ' A chord chosen in an area's chord box is put on its chord label by name and number.
    <Fact>
    Public Sub ChordChosenInTheBoxShowsItsName()
        OnUi(Sub()
                 NewExercise("1", "4")
                 Dim Box As ChordBox = colChordBox(1)
                 Box.Items.Clear()
                 Change_ChordBox(Box, 0, 0)
                 Change_ChordBox(Box, 1, 1)
                 Change_ChordBox(Box, 4, 2)
                 Box.SelectedIndex = 2
                 Raise(Box, "DropDownClosed", EventArgs.Empty)
                 Dim Label As ChordLabel = colChordLabel(Box.Index)
                 Assert.Equal({"", fMessage.ChordName(1), fMessage.ChordName(4)}, {Box.Items(0), Box.Items(1), Box.Items(2)})
                 Assert.Equal(fMessage.ChordName(4), Label.Text)
                 Assert.Equal(4, Label.ChordIndex)
             End Sub)
    End Sub

    ' The pointer over a chord label (moved for real, so that the window system raises
    ' the label's events) widens it and shows its chord in frmChord once; leaving restores it.
    <Fact>
    Public Sub HoverShowsTheChordOnce()
        OnUi(Sub()
                 NewExercise("1", "4")
                 Dim Label As ChordLabel = colChordLabel(1)
                 Dim Box As ChordBox = colChordBox(1)
                 Click(Label, 2, 2)
                 Box.SelectedItem = fMessage.ChordName(4)
                 Raise(Box, "DropDownClosed", EventArgs.Empty)
                 Raise(Box, "MouseLeave", EventArgs.Empty)
                 fChord.ToolStriplblName.Text = ""
                 Dim Enters As Integer
                 AddHandler Label.MouseEnter, Sub() Enters += 1
                 Cursor.Position = Label.PointToScreen(New Point(Label.Width \ 2, Label.Height \ 2))
                 Pump(500)
                 Assert.Equal({1, 60}, {Enters, Label.Width})
                 Assert.Equal(fMessage.ChordName(4), fChord.ToolStriplblName.Text)
                 Cursor.Position = Label.PointToScreen(New Point(Label.Width \ 2, -30))
                 Pump(500)
                 Assert.Equal({1, CInt(Label.DefaultWidth)}, {Enters, Label.Width})
             End Sub)
    End Sub

    ' Correct All recognises V and IV from the loaded chords and reports V to IV (fault 104).
    <Fact>
    Public Sub CorrectAllReportsVToIV()
        OnUi(Sub()
                 NewExercise("1", "3", "4", "31")
                 Dim Pitch(,) As Short = {{43, 50, 55, 59}, {41, 48, 53, 57}}
                 For a As Integer = 0 To 1
                     For v As Short = 1 To 4
                         Dim n As New clsNotes(a * 4 + v)
                         n.nArea = 1 + a * Score.Resolution : n.nBar = 1 : n.nVoice = v : n.nEnabled = True
                         n.nPitchNumber = Pitch(a, v - 1) : n.nDuration = 1 / Score.TimeSignature_Lower
                         colNotes.Add(n)
                     Next
                 Next
                 cCorrect.Correct_All(False)
                 Dim Found As Correct = Nothing
                 For Each c As Correct In colCorrect
                     If c.CorrectNumber = 104 Then Found = c
                 Next
                 Assert.Equal({4, 3}, {Found.ChordIndex1, Found.ChordIndex2})
             End Sub)
    End Sub

    ' Files and old .hm imports load chord numbers; minor chords are n + 1000 and hold
    ' pitch classes of the harmonic minor, and numbers the table lacks are refused.
    <Fact>
    Public Sub LoadAddsMinorChordsAndRefusesUndefinedNumbers()
        OnUi(Sub()
                 StartProgram()
                 colChords.Clear()
                 Assert.True(cChord.Load(1014))
                 Dim V As Chord = colChords("1014")
                 Assert.Equal({11S, 7S, 11S, 2S, -1S}, {V(0), V(1), V(3), V(5), V(7)})
                 Assert.Equal({"V/3", "G", "", "B"}, {V.Name, V.ChordName1, V.ChordName2, V.ChordName3})
                 Assert.False(cChord.Load(6))
                 Assert.False(cChord.Load(131))
                 Assert.Equal(1, colChords.Count)
             End Sub)
    End Sub
End Class
