''' <summary>
''' The message window: Correct All lists each fault with its bar, beat, voices and text.
''' </summary>
Public Class MessageTests
    ' A new score (dlgNew: I and V, 2/2) with I -> V written in its first two areas, bass and
    ' tenor a fifth apart both times, tenor and alto 17 semitones apart in the first. The toolbar
    ' Correct button lists the parallel fifths and the spacing fault, and the status line counts them.
    ' The message window ends above the status bar from the start, so that its list scrolls to
    ' every fault.
    <Fact>
    Public Sub CorrectAllListsParallelFifths()
        OnUi(Sub()
                 StartProgram()
                 Assert.True(fMessage.Parent.RectangleToScreen(fMessage.Bounds).Bottom <= Forms.frmBase.StatusStrip1.RectangleToScreen(Rectangle.Empty).Top)
                 Score.Bars = 0
                 NewScore()
                 Dim Pitch(,) As Short = {{48, 55, 72, 76}, {43, 50, 55, 59}}
                 For a As Integer = 1 To 2
                     For v As Short = 1 To 4
                         MaxNotesIndex += 1
                         Dim n As New clsNotes(MaxNotesIndex)
                         n.nArea = a : n.nBar = 1 : n.nVoice = v : n.nEnabled = True : n.nDuration = 0.5
                         n.nPitchNumber = Pitch(a - 1, v - 1)
                         n.nPosition = GetPosition(n.nPitchNumber, v, a)
                         colNotes.Add(n, CStr(MaxNotesIndex))
                     Next
                 Next
                 Forms.frmBase.ToolStripbtnCorrect.PerformClick()
                 Assert.Contains("Bar 1, Beat 1: Bass - Tenor: Parallel fifths", fMessage.lstMessage.Items.Cast(Of String))
                 ' The first area's own spacing fault is listed too, and counted.
                 Assert.Contains("Bar 1, Beat 1: Tenor - Alto: Tenor and alto are too far apart", fMessage.lstMessage.Items.Cast(Of String))
                 With fMessage
                     Assert.Equal(.StringWord(309) & .StringWord(310) & .lstMessage.Items.Count & .StringWord(312), Forms.frmBase.lblMessage.Text)
                 End With
             End Sub)
    End Sub

    ' frmIO's open and save dialogs take StringWord(110) as their filter, which throws if it is
    ' malformed; .hmn comes first, so a saved file gets that extension.
    <Fact>
    Public Sub FileDialogsTakeTheFilter()
        OnUi(Sub()
                 StartProgram()
                 fIO.OpenFileDialog1.Filter = fMessage.StringWord(110)
                 fIO.SaveFileDialog1.Filter = fMessage.StringWord(110)
                 Assert.Equal("*.hmn", fIO.SaveFileDialog1.Filter.Split("|"c)(1))
             End Sub)
    End Sub
End Class
