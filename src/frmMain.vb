''' <summary>
''' Runs the score editing surface: a picture box of notes plus, for each area, a chord label that
''' swaps with a chord combo box, a key combo box and a position label. Mouse and keyboard handlers
''' create, drag, transpose and delete notes, and move CurInsertArea, the area that typed pitches go
''' into. SelectChord fills a chord box, filtered by the assistant level against neighbouring areas,
''' and ChordBox_DropDownClosed writes the choice back to the label. CheckNotePitch colours labels
''' by note count and chord agreement; a full area sets CorrectArea and TimerCorrect runs
''' cCorrect.Correct_Area 300 ms later. A right click fills BoxTonality with nine keys, which
''' KeyBox_DropDownClosed reads back by row.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Area index of the position label currently widened under the pointer, or 0 when none is.
    ''' picScore_MouseMove shrinks this label back before widening a new one and replacing the
    ''' index.
    ''' </summary>
    Public CurPosIndex As Integer
    ''' <summary>
    ''' Position label that shows the pitch name under the pointer. It starts as a label not placed
    ''' on the form and is replaced by an item of collblPos once the pointer reaches an enabled
    ''' area; its text is cleared before each replacement.
    ''' </summary>
    Private CurPosLabel As New Label
    ''' <summary>
    ''' X of the press that started a drag, taken from the note itself when the press hits one.
    ''' picScore_MouseMove passes it to Note.MouseMove so the dragged note keeps its column while Y
    ''' follows the pointer; MouseUp resets it to 0.
    ''' </summary>
    Private DownX As Integer
    ''' <summary>
    ''' Area that cCorrect.Correct_Area checks when TimerCorrect fires. Correct and
    ''' ChordBox_DropDownClosed set it before enabling the timer, so the latest setting wins if
    ''' several arrive within one interval.
    ''' </summary>
    Private CorrectArea As Integer
    ''' <summary>
    ''' Nine key choices, rows 0 to 8; column 0 holds a tonality number and column 1 a minor flag.
    ''' The right-click branch of ChordLabel_Click fills them in the same order as the items it adds
    ''' after the blank item 0, so KeyBox_DropDownClosed reads row SelectedIndex - 1.
    ''' </summary>
    Private BoxTonality(8, 1) As Short
    Private StartX As Integer
    Private StartY As Integer

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub


    ''' <summary>
    ''' Finds the nearest earlier area that has notes and returns one of its values: Parm 0 the
    ''' chord index (the label's chosen chord, or the chord cCorrect.CheckChord finds from the notes
    ''' when none is chosen), 1 the bar, 2 the area, 3 the beat. Returns 0 when Area is 1 or less or
    ''' no label qualifies; SelectChord tests the chord index for &gt; 0 before relying on it.
    ''' </summary>
    Private Function PreChord(ByVal Area As Integer, ByVal Parm As Short) As Integer
        Dim A As Integer
        Dim count As Integer
        Dim ChordLabel As ChordLabel

        If Area > 1 Then
            ' Walks colChordLabel from its end, so the first label with a smaller Area that passes
            ' the test is taken and the loop exits; labels at or after Area are skipped.
            For count = colChordLabel.Count To 1 Step -1
                ChordLabel = colChordLabel(count)
                If ChordLabel.Area < Area Then
                    With ChordLabel
                        ' Hidden labels and areas with no notes are passed over, so an empty area
                        ' in between doesn't count as the preceding chord.
                        If .Visible And CurrentArea(.Area, "NoteCount") > 0 Then
                            Select Case Parm
                                Case 0
                                    If .ChordIndex > 0 Then
                                        PreChord = .ChordIndex
                                    Else
                                        ' ChordIndex 0 means no chord has been chosen, so the
                                        ' chord implied by the area's notes is returned instead;
                                        ' that can itself be 0.
                                        PreChord = cCorrect.CheckChord(0, .Area)
                                    End If
                                Case 1
                                    PreChord = .Bar
                                Case 2
                                    PreChord = .Area
                                Case 3
                                    PreChord = .Beat
                            End Select
                            Exit For
                        End If
                    End With
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Refills the chord box at BoxIndex for Area and colours its label. With nudChordAssistant at
    ''' 0 every chord in colChords is offered. Above 0 a half-cadence label gets only the cadence
    ''' chord; otherwise the candidates come from cCorrect.GetAreaChordCollection, level 2 keeps
    ''' those that cCorrect.ChordSequence accepts (result 0) after the previous area's chord, and
    ''' level 3 also requires that the candidate can lead into some candidate of the next enabled
    ''' area. Finally the label's Tag gets the position of its current chord in colBoxItem.
    ''' </summary>
    Private Sub SelectChord(ByVal Area As Integer, ByVal BoxIndex As Integer)
        Dim Check As Integer
        Dim ChordIndex As Integer
        Dim Step1 As Boolean
        Dim i As Integer
        Dim Bar As Integer
        Dim Area1 As Integer
        Dim Beat As Integer
        Dim next3 As Integer
        Dim Item As Object
        Dim Tag As Integer
        Dim Chord2 As Chord
        Dim Chords As Collection
        Dim PreChords As Collection
        Dim NextChords As Collection
        Dim cChordIndex As Integer
        Dim PreBar As Integer
        Dim PreBeat As Integer
        Dim PreChordIndex As Integer
        Dim OtherChordIndex As Integer
        Dim pBeat As Integer
        Dim pBar As Integer
        Dim Result As Short
        Dim ChordBox As ChordBox
        Dim ChordLabel As ChordLabel
        Dim ThisLabel As ChordLabel
        Dim NextLabel As ChordLabel
        Dim CheckVoice As Short
        ' Box, label and area share one index; ChordLabel_Click passes the box's own Area and
        ' Index.
        ChordBox = colChordBox(BoxIndex)
        ChordLabel = colChordLabel(BoxIndex)

        If Score.IsExercises Then
            ' With IsBase as a Boolean, True gives 1 and False gives 4. Outside exercises CheckVoice
            ' stays 0. It is passed as the filter to GetAreaChordCollection.
            CheckVoice = 4 + (Score.IsBase(Area) * 3)
        End If
        ChordBox.Items.Clear()
        With ChordLabel
            ThisLabel = ChordLabel
            ' Assistant level 0 skips all filtering and colouring and lists the whole chord table.
            If frmBase.nudChordAssistant.Value > 0 Then
                If .HalfCadence Then
                    ' Cadence chord index: 4 minus 1000 times the minor flag, so 4 in a major area
                    ' and 1004 when the flag is True (-1 as a number). HalfCadence looks up the
                    ' same value in colChords.
                    ChordIndex = 4 - (1000 * Score.IsMinor(Area))
                    ' i = 0 and 1 both pass the cadence index; Step1 then shows whether the label
                    ' already holds it, which decides the colour below.
                    For i = 0 To 1
                        Call Change_ChordBox(ChordBox, ChordIndex, i)
                    Next
                    If ChordIndex = ThisLabel.ChordIndex Then
                        Step1 = True
                    End If
                Else
                    ' When this collection is empty nothing is added, Step1 stays False and the
                    ' label turns magenta.
                    Chords = cCorrect.GetAreaChordCollection(Area, CheckVoice) 'Area Function
                    If Chords.Count > 0 Then
                        ' i runs from 0: the pass with i = 0 skips all checks and hands
                        ' Change_ChordBox a ChordIndex still 0, then i = 1..Count are the real
                        ' candidates. Example: a label with ChordIndex 0 matches on that first
                        ' pass, sets Step1 and stays black.
                        For i = 0 To Chords.Count
                            ' Result 0 means the candidate passes; it is reset for each candidate
                            ' so a rejection doesn't carry over to the next.
                            Result = 0
                            If i > 0 Then
                                Chord2 = Chords(i)
                                With Chord2
                                    ChordIndex = .Index 'ChordFunction
                                End With
                                ' Level 2 and up: the candidate must be reachable from the
                                ' preceding area's chord.
                                If frmBase.nudChordAssistant.Value > 1 Then
                                    ' Each PreChord call repeats the same backward scan, so the
                                    ' three calls describe the same earlier label.
                                    PreChordIndex = PreChord(Area, 0)
                                    PreBar = PreChord(Area, 1)
                                    PreBeat = PreChord(Area, 3)
                                    ' With a known preceding chord one ChordSequence call decides.
                                    ' With none chosen or derivable, the preceding area's
                                    ' candidates are tried in turn and the loop stops at the first
                                    ' that gives 0, so one acceptable predecessor is enough.
                                    If PreChordIndex > 0 Then 'Area Function
                                        Result = cCorrect.ChordSequence(PreChordIndex, ChordIndex, PreBar, ThisLabel.Bar, PreBeat, ThisLabel.Beat)
                                    ElseIf Area > 1 Then
                                        PreChords = cCorrect.GetAreaChordCollection(PreChord(Area, 2), CheckVoice) 'Area Function
                                        If PreChords.Count > 0 Then
                                            For cChordIndex = 1 To PreChords.Count
                                                Chord2 = PreChords(cChordIndex)
                                                With Chord2
                                                    OtherChordIndex = .Index 'ChordFunction
                                                End With
                                                Result = cCorrect.ChordSequence(OtherChordIndex, ChordIndex, PreBar, ThisLabel.Bar, PreBeat, ThisLabel.Beat)
                                                If Result = 0 Then
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                                ' Level 3 adds the forward test, only for candidates that passed
                                ' the backward one.
                                If Result = 0 Then
                                    If frmBase.nudChordAssistant.Value > 2 Then
                                        ' The first enabled label after this box supplies the
                                        ' area, bar and beat to test against. If none exists Area1
                                        ' stays 0, the forward test is skipped and Result stays 0,
                                        ' so the last area accepts every candidate here.
                                        For next3 = BoxIndex + 1 To Score.AreaCount
                                            NextLabel = colChordLabel(next3)
                                            If NextLabel.EnabledChordBox Then
                                                Area1 = NextLabel.Area
                                                Bar = NextLabel.Bar
                                                Beat = NextLabel.Beat
                                                Exit For
                                            End If
                                        Next
                                        If Area1 > 0 Then
                                            NextChords = cCorrect.GetAreaChordCollection(Area1, CheckVoice)   'Area Function
                                            If NextChords.Count > 0 Then
                                                For cChordIndex = 1 To NextChords.Count
                                                    Chord2 = NextChords(cChordIndex)
                                                    With Chord2
                                                        OtherChordIndex = .Index 'ChordFunction

                                                    End With
                                                    ' Arguments run this chord then next chord, the
                                                    ' reverse order of the backward test.
                                                    Result = cCorrect.ChordSequence(ChordIndex, OtherChordIndex, ThisLabel.Bar, Bar, ThisLabel.Beat, Beat)
                                                    If Result = 0 Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' Only accepted candidates reach the box, and only they can set Step1.
                            If Result = 0 Then
                                Change_ChordBox(ChordBox, ChordIndex, i)
                                If ChordIndex = ThisLabel.ChordIndex Then
                                    Step1 = True
                                End If
                            End If
                        Next
                    End If
                End If
                ' Colour 0 (black) when the label's chord is among the offered ones, otherwise 1
                ' (magenta with word 208), as ChordColor defines.
                If Step1 Then
                    ChordColor(ChordLabel, 0)
                Else
                    ChordColor(ChordLabel, 1)
                End If
            Else
                ' Unfiltered list: i = 0 passes ChordIndex 0, then each colChords entry in order;
                ' the label's colour is left as it was.
                For i = 0 To colChords.Count
                    If i > 0 Then
                        ChordIndex = colChords(i).Index
                    End If
                    Change_ChordBox(ChordBox, ChordIndex, i)
                Next
            End If
            ' Stores in .Tag the position of the label's chord in colBoxItem, searching from 1;
            ' ChordLabel_Click uses it as SelectedIndex. With no chord or no match the old Tag
            ' stays.
            If .ChordIndex > 0 Then
                For Tag = 1 To colBoxItem.Count
                    If .ChordIndex = colBoxItem(Tag) Then
                        .Tag = Tag
                        Exit For
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reacts to a moved or altered note at Index; notes with voice 0 are ignored. cNote(Index)
    ''' gives the note's area, kept in CorrectArea. At correction level 2 a full area
    ''' (CheckNotePitch returning 4) restarts TimerCorrect so cCorrect.Correct_Area runs later; an
    ''' incomplete one has every correction entry naming it as CheckArea1 or CheckArea2 disabled and
    ''' the message list rebuilt. With no insert area active, later areas of the same bar are
    ''' rechecked too.
    ''' </summary>
    Public Sub Correct(ByVal Index As Integer)
        Dim CorrectIndex As Integer
        Dim i As Integer
        Dim CorrectItem As Correct
        Dim Bar As Integer
        Dim ChordLabel As ChordLabel
        Dim next3 As Integer

        ' Switching the timer off first means a fresh 300 ms wait starts if it is re-enabled
        ' below, so quick successive edits lead to one correction.
        TimerCorrect.Enabled = False
        frmBase.lblMessage.Text = ""
        If cNote.Voice(Index) > 0 Then
            With cNote
                CorrectArea = cNote(Index)
                If frmBase.nudCorrection.Value = 2 Then
                    ' CheckNotePitch also recolours the area's labels as part of this test.
                    If CheckNotePitch(CorrectArea) = 4 Then
                        TimerCorrect.Enabled = True
                    Else
                        For CorrectIndex = 1 To colCorrect.Count
                            CorrectItem = colCorrect.Item(CorrectIndex)
                            With CorrectItem
                                If .CheckArea1 = CorrectArea Or .CheckArea2 = CorrectArea Then
                                    .Enabled = False
                                End If
                            End With
                        Next
                        fMessage.ReMake_Message()
                    End If
                End If
                ' Areas after CorrectArea are rechecked up to the first label with a later bar;
                ' this runs only while no insert area is set.
                If CurInsertArea = 0 Then
                    ChordLabel = colChordLabel(CorrectArea)
                    Bar = ChordLabel.Bar
                    For next3 = CorrectArea + 1 To Score.AreaCount
                        ChordLabel = colChordLabel(next3)
                        If ChordLabel.Bar > Bar Then
                            Exit For
                        End If
                        CheckNotePitch(next3)
                    Next
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Recolours the chord label and position label of Area and returns the area's pitched-note
    ''' count, not the colour code. With four notes and an enabled chord box, the chosen chord is
    ''' compared with the chord cCorrect.CheckChord finds: code 0 for a match or for no choice when
    ''' a chord is derivable, 1 for a mismatch, 2 when neither exists; a disabled box keeps its
    ''' colour and code 0. With fewer notes the label goes black. Callers test the result for 4 to
    ''' know the area is full.
    ''' </summary>
    Public Function CheckNotePitch(ByVal Area As Integer) As Short
        Dim Check As Short
        Dim ChordLabel As ChordLabel
        Dim CheckIndex As Short

        Check = CurrentArea(Area, "PitchNoteCount") 'Area Function
        ChordLabel = colChordLabel(Area)
        Dim PosLabel As Label
        If Check = 4 Then
            With ChordLabel
                If .EnabledChordBox Then
                    CheckIndex = cCorrect.CheckChord(.ChordIndex, .Area) 'Note Function
                    ' Example: chosen chord 5 with CheckChord returning 5 gives code 0 and black;
                    ' CheckChord returning 7 gives code 1, magenta with word 208.
                    If .ChordIndex > 0 Then
                        If .ChordIndex = CheckIndex Then
                            Call fMain.ChordColor(ChordLabel, 0)
                            CheckNotePitch = 0
                        Else
                            Call fMain.ChordColor(ChordLabel, 1)
                            CheckNotePitch = 1
                        End If
                    ElseIf CheckIndex > 0 Then
                        Call fMain.ChordColor(ChordLabel, 0)
                        CheckNotePitch = 0
                    Else
                        Call fMain.ChordColor(ChordLabel, 2)
                        CheckNotePitch = 2
                    End If
                End If
            End With
        Else
            Call fMain.ChordColor(ChordLabel, 0)
            CheckNotePitch = 0
        End If
        ' Position label colour by count: 4 shows orange when the chord code is non-zero and
        ' clrlblPos otherwise; 3, 2 and 1 get lighter shades and 0 the initial colour. Counts
        ' outside 0 to 4 leave the colour unchanged.
        PosLabel = collblPos(Area)
        Select Case Check
            Case 4
                If CheckNotePitch > 0 Then
                    PosLabel.BackColor = Color.Orange
                Else
                    PosLabel.BackColor = clrlblPos
                End If
            Case 3
                PosLabel.BackColor = Color.LemonChiffon
            Case 2
                PosLabel.BackColor = Color.Ivory
            Case 1
                PosLabel.BackColor = Color.GhostWhite
            Case 0
                PosLabel.BackColor = clrlblPosInit
        End Select
        Return Check
    End Function

    ''' <summary>
    ''' Left click on an unlocked label swaps it for its chord box, refilled by SelectChord and
    ''' opened with the label's chord preselected. Right click, when key changes are allowed, opens
    ''' the key box with nine keys built around the key of area 0. Without a licence a message is
    ''' shown instead, except on the one score ID tested below.
    ''' </summary>
    Public Sub ChordLabel_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChordLabel.Click
        Dim count As Integer
        Dim newKey As Label
        Dim i As Integer
        Dim ChordBox As ChordBox
        Dim ChordLabel As ChordLabel = CType(sender, ChordLabel)
        Dim Minor As Boolean
        Dim KeyBox As ComboBox
        Dim Tonality As Short
        Dim UpDown As Short

        If IsLicense Then
            If ChordLabel.Locked = False Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    Cursor = Cursors.WaitCursor
                    With ChordLabel
                        ' The label is hidden and sent back so the box at the same spot takes the
                        ' clicks.
                        .Visible = False
                        .SendToBack()
                        With CType(colChordBox.Item(.Index), ChordBox)
                            .BringToFront()
                            .Text = ChordLabel.Text
                            Call SelectChord(.Area, .Index)
                            ' SelectChord has just set Tag from colBoxItem; the bounds test keeps
                            ' a Tag beyond the refilled list from being applied.
                            If .Items.Count > ChordLabel.Tag Then
                                .SelectedIndex = ChordLabel.Tag
                            End If
                            .DroppedDown = True
                            .Visible = True
                        End With
                    End With
                ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                    If ScorePlus.ChangeKey Then
                        ' The inverse of the test in BreakContextMenuStrip_Opening, so the key box
                        ' opens only when the break menu would cancel itself.
                        If Not (frmBase.EditNewToolStripSeparator.Visible And Not frmBase.ChangekeyToolStripBtn.Checked) Then 'Menu
                            ChordLabel.SendToBack()
                            ChordLabel.Visible = False
                            ' Minor is the opposite mode of area 0: a flag of True (-1) gives Abs
                            ' 1, 1 - 1 = 0, so False; a flag of 0 gives -1, so True.
                            Minor = (Math.Abs(CInt(Score.IsMinor(0))) - 1) <> 0
                            ' UpDown is 1 in major and -1 in minor, so the third option of each
                            ' group shifts the tonality by -3 in major and +3 in minor.
                            UpDown = (Score.IsMinor(0) * 2) + 1
                            Tonality = Score.Tonality(0)
                            KeyBox = colKeyBox(ChordLabel.Index)
                            ' Rows 0-2 keep the tonality: same mode, opposite mode, opposite mode
                            ' shifted by 3 * UpDown; rows 3-5 repeat this at tonality + 1 and rows
                            ' 6-8 at tonality - 1. Example in major with tonality 2: 2, 2, -1, 3,
                            ' 3, 0, 1, 1, -2.
                            BoxTonality(0, 0) = Tonality
                            BoxTonality(0, 1) = Score.IsMinor(0)
                            BoxTonality(1, 0) = Tonality
                            BoxTonality(1, 1) = Minor
                            BoxTonality(2, 0) = Tonality - (3 * UpDown)
                            BoxTonality(2, 1) = Minor
                            BoxTonality(3, 0) = Tonality + 1
                            BoxTonality(3, 1) = Score.IsMinor(0)
                            BoxTonality(4, 0) = Tonality + 1
                            BoxTonality(4, 1) = Minor
                            BoxTonality(5, 0) = Tonality + 1 - (3 * UpDown)
                            BoxTonality(5, 1) = Minor
                            BoxTonality(6, 0) = Tonality - 1
                            BoxTonality(6, 1) = Score.IsMinor(0)
                            BoxTonality(7, 0) = Tonality - 1
                            BoxTonality(7, 1) = Minor
                            BoxTonality(8, 0) = Tonality - 1 - (3 * UpDown)
                            BoxTonality(8, 1) = Minor
                            ' Item 0 is blank so choosing it leaves the key alone;
                            ' KeyBox_DropDownClosed subtracts 1 to reach the BoxTonality row.
                            With KeyBox.Items
                                .Clear()
                                .Add("")
                                For i = 0 To 8
                                    ' KeyString holds names in 5-character slots, one per musical
                                    ' language; LanguageMusical picks the slot, so 1 takes
                                    ' characters 5 to 9, and TrimEnd drops the padding.
                                    .Add(fIndicator.KeyString(BoxTonality(i, 0), BoxTonality(i, 1)).Substring(User.LanguageMusical * 5, 5).TrimEnd)
                                Next
                            End With
                            KeyBox.Visible = True
                            KeyBox.DroppedDown = True
                        End If
                    End If
                End If
                ' Reset for both buttons; the wait cursor covers the box refill.
                Cursor = Cursors.Default
            End If
        Else
            ' Unlicensed clicks show word 338 under title 20, except on the score with this ID.
            If Score.ID <> "LAYLA" Then
                MessageBox.Show(fMessage.StringWord(338), fMessage.StringDisplay(20), MessageBoxButtons.OK)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On hover over an enabled label, widens it to 60 pixels starting 15 left of its default spot,
    ''' enlarges the font, shows in green the chord derived from four pitched notes, and has
    ''' fChord.ChordBuild show the chosen chord, or the derived one when none is chosen. StaticCount
    ''' lets this run once per hover, since MouseLeave sets it back to 0.
    ''' </summary>
    Public Sub ChordLabel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChordLabel.MouseEnter
        Dim Check As Integer

        If IsLicense Or Score.ID = "LAYLA" Then
            StaticCount += 1
            If StaticCount = 1 Then
                With CType(sender, ChordLabel)
                    If .EnabledChordBox Then
                        .Visible = False
                        .Width = 60
                        .Left = .DefaultLeft - 15
                        .Font = New Font(Font.Name, Single.Parse(9))
                        ' Check stays 0 unless the area has four pitched notes, so both the green
                        ' name and the fallback build need a full area.
                        If CurrentArea(.Area, "PitchNoteCount") = 4 Then
                            Check = cCorrect.CheckChord(.ChordIndex, .Area)
                            If Check > 0 Then
                                .ForeColor = Color.Green
                                .Text = fMessage.ChordName(Check)
                            End If
                        End If
                        If .ChordIndex > 0 Then
                            Call fChord.ChordBuild(.ChordIndex, .Area)
                        ElseIf Check > 0 Then
                            Call fChord.ChordBuild(Check, .Area)
                        End If
                        .Visible = True
                        .BringToFront()
                    End If
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Undoes the hover enlargement: default position, width and size-8 font, the chosen chord's
    ''' name (empty for 0) in place of the green derived one, and CheckForeColor as last set by
    ''' ChordColor. Resetting StaticCount lets the next MouseEnter enlarge again.
    ''' </summary>
    Public Sub ChordLabel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChordLabel.MouseLeave
        Dim ChordLabel As ChordLabel

        ChordLabel = CType(sender, ChordLabel)
        With ChordLabel
            .Visible = False
            .Left = .DefaultLeft
            .Width = .DefaultWidth
            .Font = New Font(Font.Name, Single.Parse(8))
            If .ChordIndex = 0 Then
                .Text = ""
            Else
                .Text = fMessage.ChordName(.ChordIndex)
            End If
            .ForeColor = .CheckForeColor
            .Visible = True
        End With
        StaticCount = 0
    End Sub
    ''' <summary>
    ''' Hides the chord box and shows its label again when the pointer leaves the box.
    ''' </summary>
    Public Sub ChordBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ChordBox As ChordBox
        Dim ChordLabel As ChordLabel


        ChordBox = CType(sender, ChordBox)
        ChordLabel = colChordLabel(ChordBox.Index)
        ChordLabel.Visible = True
        ChordBox.Visible = False
    End Sub
    ''' <summary>
    ''' Same swap for the key box; its Tag holds the area index used for colChordLabel.
    ''' </summary>
    Public Sub KeyBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim KeyBox As ComboBox
        Dim ChordLabel As ChordLabel

        KeyBox = CType(sender, ComboBox)
        ChordLabel = colChordLabel(KeyBox.Tag)
        ChordLabel.Visible = True
        KeyBox.Visible = False
    End Sub


    ''' <summary>
    ''' Writes the chosen entry back to the label. A changed text stores SelectedIndex in Tag and
    ''' marks the score edited. ChordIndex is then read from colBoxItem at Tag, or set to 0 for an
    ''' empty entry. A full area (CheckNotePitch returning 4) schedules cCorrect.Correct_Area
    ''' through TimerCorrect.
    ''' </summary>
    Public Sub ChordBox_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ChordBox As ChordBox
        Dim ChordLabel As ChordLabel

        ChordBox = CType(sender, ChordBox)
        ChordLabel = colChordLabel(ChordBox.Index)
        With ChordLabel
            If .Text <> ChordBox.SelectedItem Then
                .Text = ChordBox.SelectedItem
                .Tag = ChordBox.SelectedIndex
                Call SetEdit(True)
            End If
            ' Tag is read even when the text didn't change; then it holds the value SelectChord
            ' stored.
            If .Text <> "" Then
                .ChordIndex = colBoxItem.Item(.Tag)
            Else
                .ChordIndex = 0
            End If
            If CheckNotePitch(.Area) = 4 Then
                CorrectArea = .Area
                TimerCorrect.Enabled = True
            End If
        End With
        ' Focus goes back to the form so the keyboard handlers receive the next keys.
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Applies the chosen BoxTonality row to the area in KeyBox.Tag and to the areas after it. The
    ''' key label shows the new key's name only when it differs from the previous area's key (Tag -
    ''' 1) and is hidden otherwise.
    ''' </summary>
    Public Sub KeyBox_DropDownClosed(ByVal sender As ComboBox, ByVal e As System.EventArgs)
        Dim KeyRow As Short
        Dim KeyBox As ComboBox
        Dim KeyLabel As Label
        Dim newKey As Label
        Dim i As Integer
        Dim Maxview As Integer
        Dim DisplayIndex As Short

        KeyBox = sender
        KeyLabel = CType(colKeyLabel(KeyBox.Tag), Label)
        ' Item 0 is blank, so it and no selection (-1) give a negative row and nothing changes.
        KeyRow = KeyBox.SelectedIndex - 1
        DisplayIndex = User.LanguageMusical
        ' Slot 2 is shown with slot 0 here, while ChordLabel_Click builds the list with
        ' LanguageMusical unchanged.
        If DisplayIndex = 2 Then
            DisplayIndex = 0
        End If
        If KeyRow >= 0 Then
            ' Example: area 5 set to row tonality 3 minor while area 4 is tonality 3 major: the
            ' keys differ, so the label shows the new key.
            If Score.Tonality(KeyBox.Tag - 1) <> BoxTonality(KeyRow, 0) Or (Not Score.IsMinor(KeyBox.Tag - 1) = BoxTonality(KeyRow, 1)) Then
                KeyLabel.Text = fIndicator.KeyString(BoxTonality(KeyRow, 0), BoxTonality(KeyRow, 1)).Substring(DisplayIndex * 5, 5).TrimEnd
                KeyLabel.Visible = True
            Else
                KeyLabel.Visible = False
            End If
            ' The new key is copied forward from the chosen area. It stops at a later area already
            ' in that key, whose label is hidden, or at a later area with a visible key label, so
            ' later key changes stay intact.
            For i = KeyBox.Tag To Score.AreaCount
                ' The chosen area itself is always written, since both exit tests require i >
                ' KeyBox.Tag.
                With CType(colKeyLabel(i), Label)
                    If i > KeyBox.Tag And Score.Tonality(i) = BoxTonality(KeyRow, 0) And Score.IsMinor(i) = BoxTonality(KeyRow, 1) Then
                        .Visible = False
                        Exit Sub
                    Else
                        If .Visible = True And i > KeyBox.Tag Then
                            Exit Sub
                        Else
                            Score.Tonality(i) = BoxTonality(KeyRow, 0)
                            Score.IsMinor(i) = BoxTonality(KeyRow, 1)
                        End If
                    End If
                End With
            Next
        End If
    End Sub
    ''' <summary>
    ''' Code 0 gives black and no tooltip; 1 gives magenta with word 208; 2 gives magenta with word
    ''' 209. CheckForeColor is stored so MouseLeave can restore the colour
    ''' after the green hover text.
    ''' </summary>
    Public Sub ChordColor(ByVal CheckChordLabel As ChordLabel, ByVal CheckNum As Short)
        Dim ColorMagenta As Color = Color.Magenta
        Dim ColorBlack As Color = Color.Black
        With CheckChordLabel
            Select Case CheckNum
                Case 0
                    .ForeColor = ColorBlack
                    .CheckForeColor = ColorBlack
                    ToolTip1.SetToolTip(CheckChordLabel, "")
                Case 1
                    .ForeColor = ColorMagenta
                    .CheckForeColor = ColorMagenta
                    ToolTip1.SetToolTip(CheckChordLabel, fMessage.StringWord(208))
                Case 2
                    .ForeColor = ColorMagenta
                    .CheckForeColor = ColorMagenta
                    ToolTip1.SetToolTip(CheckChordLabel, fMessage.StringWord(209))
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Claims Up, Down, Left, Right and Space for the form and acts on them here. With a current
    ''' note, Up and Down move it one position when the new spot is valid, then mark the score
    ''' edited and call Correct. Left and Right move the insert area backward and forward, and Space
    ''' starts or stops playback. Returning True makes the key count as input for this control; the
    ''' Exit Function paths return the default False.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Dim Voice As Short
        Dim Position As Short
        Dim count As Integer
        Dim NoteClick As Single
        Dim pboxScore As PictureBox
        Dim Index As Integer
        Dim next1 As Integer


        If Score.Bars > 0 Then
            If CurNoteIndex > 0 Then
                pboxScore = picScore
                Voice = Note.GetVoice(CurNoteIndex)
                Position = cNote.Position(CurNoteIndex)
                Select Case CType(keyData, Integer)

                    Case Keys.Down
                        ' The bound is checked first and position 35 is refused. Only then is
                        ' Position lowered and both BadPositionUD and BadPosition run on the new
                        ' value; a failure beeps and nothing moves. Example: 30 becomes 29 and the
                        ' note moves only if both tests pass.
                        If Position > MinPosition Then
                            If Position = 35 Then
                                Beep()
                                Exit Function
                            End If
                            Position -= 1
                            If BadPositionUD(Position, cNote(CurNoteIndex), Voice) Or BadPosition(Position, cNote(CurNoteIndex), Voice) > 0 Then
                                Beep()
                                Exit Function
                            End If
                            Call Note.Note_Move(CurNoteIndex, Position)
                            ' After the move the note is recoloured as current and the picture box
                            ' redrawn over flagScore.
                            Call Note.ChangeNotesColor(CurNoteIndex, nColorCurrent, pboxScore)
                            pboxScore.BackgroundImage = flagScore
                            pboxScore.Invalidate()
                            Call SetEdit(True)
                            ' Correct recolours the note's area and may schedule the delayed
                            ' correction.
                            Call Correct(CurNoteIndex)
                        End If
                        Return True
                    Case Keys.Up
                        If Position < MaxPosition Then
                            ' Same order as Down: position 28 is refused, then the raised value is
                            ' validated before the move.
                            If Position = 28 Then
                                Beep()
                                Exit Function
                            End If
                            Position += 1
                            If BadPositionUD(Position, cNote(CurNoteIndex), Voice) Or BadPosition(Position, cNote(CurNoteIndex), Voice) > 0 Then
                                Beep()
                                Exit Function
                            End If
                            Call Note.Note_Move(CurNoteIndex, Position)
                            Call Note.ChangeNotesColor(CurNoteIndex, nColorCurrent, pboxScore)
                            pboxScore.BackgroundImage = flagScore
                            pboxScore.Invalidate()
                            Call SetEdit(True)
                            Call Correct(CurNoteIndex)
                        End If
                        Return True
                End Select
            End If

            ' Reached with no current note, or for keys other than Up and Down.
            Select Case CType(keyData, Integer)

                Case Keys.Left
                    ' Left needs an insert area past 1. NextArea(True) searches backward; the old
                    ' area's position label is recoloured by CheckNotePitch before the new one
                    ' becomes insert area and play start.
                    If CurInsertArea > 1 Then
                        next1 = NextArea(True)
                        If next1 > 0 Then
                            With CType(collblPos.Item(next1), Label)
                                .BackColor = clrCurInsert
                            End With
                            Call CheckNotePitch(CurInsertArea)
                            CurInsertArea = next1
                            StartPlayArea = next1
                        End If
                    End If
                    Return True
                Case Keys.Right
                    Call NextArea()
                    Return True
                Case Keys.Space
                    Call fControl.PlayStop_Music()
                    Return True
            End Select
        End If
        Return MyBase.IsInputKey(keyData)
    End Function

    ''' <summary>
    ''' Handles editing keys for the current note and pitch entry into the insert area. With a
    ''' current note: Delete removes it, Page Up and Page Down do nothing, B and minus lower it a
    ''' semitone, V, plus and Shift+3 raise it, each only when cSharpFlat.HalfNote returns a name
    ''' and the note has a voice. Otherwise, with an insert area set, a pitch key places a note in
    ''' the voice chosen below and may move on to the next area.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim CheckIndex As Integer
        Dim VoiceName As String
        Dim Voice As Short
        Dim VoiceCheck As Integer
        Dim Area As Integer
        Dim Setposition As Short
        Dim NoteClick As Single
        Dim NoteY As Single
        Dim SaveIndex As Integer
        Dim Pitch As Short

        If Score.Bars > 0 Then
            If CurNoteIndex > 0 Then
                ' cNote(CurNoteIndex) gives the note's area, which HalfNote receives.
                CheckIndex = cNote(CurNoteIndex)
                Select Case e.KeyCode
                    Case Keys.Delete
                        If CurNoteIndex > 0 Then
                            Call Note.Delete(CurNoteIndex, picScore)
                        End If
                        Exit Sub
                    Case Keys.Prior
                        Exit Sub
                    Case Keys.Next
                        Exit Sub
                    Case Keys.B
                        If cSharpFlat.HalfNote(CurNoteIndex, -1, CheckIndex) <> "" And cNote.Voice(CurNoteIndex) > 0 Then
                            cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurNoteIndex, -1, CheckIndex), CurNoteIndex, -1)
                        End If
                        Exit Sub
                    ' e.Shift And Keys.D3 is Keys.D3 (51) while Shift is held, because True is -1 with
                    ' all bits set, and 0 otherwise. So Shift+3 raises the note here, and a plain
                    ' 3 falls through to pitch entry below.
                    Case e.Shift And Keys.D3
                        If cSharpFlat.HalfNote(CurNoteIndex, 1, CheckIndex) <> "" And cNote.Voice(CurNoteIndex) > 0 Then
                            cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurNoteIndex, 1, CheckIndex), CurNoteIndex, 1)
                        End If
                        Exit Sub
                    Case Keys.V
                        If cSharpFlat.HalfNote(CurNoteIndex, 1, CheckIndex) <> "" And cNote.Voice(CurNoteIndex) > 0 Then
                            cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurNoteIndex, 1, CheckIndex), CurNoteIndex, 1)
                        End If
                        Exit Sub
                    Case Keys.Oemplus
                        If cSharpFlat.HalfNote(CurNoteIndex, 1, CheckIndex) <> "" And cNote.Voice(CurNoteIndex) > 0 Then
                            cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurNoteIndex, 1, CheckIndex), CurNoteIndex, 1)
                        End If
                        Exit Sub
                    Case Keys.OemMinus
                        If cSharpFlat.HalfNote(CurNoteIndex, -1, CheckIndex) <> "" And cNote.Voice(CurNoteIndex) > 0 Then
                            cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurNoteIndex, -1, CheckIndex), CurNoteIndex, -1)
                        End If
                        Exit Sub
                End Select
            End If
            If CurInsertArea > 0 And CurInsertArea <= Score.AreaCount Then
                Area = CurInsertArea
                VoiceName = ""
                ' Voice choice: a voice set in fIndicator is used as is. Otherwise the first voice
                ' with no note in the area: in exercises, base areas fill Soprano down to Bass and
                ' other areas Bass up to Soprano; outside exercises Soprano down to Bass. Voice
                ' stays 0 when all four are taken, and nothing happens.
                If fIndicator.lblVoice.Tag > 0 Then
                    Voice = fIndicator.lblVoice.Tag
                ElseIf Score.IsExercises Then
                    If Score.IsBase(Area) Then
                        For VoiceCheck = 4 To 1 Step -1
                            Select Case VoiceCheck
                                Case 1
                                    VoiceName = "Bass"
                                Case 2
                                    VoiceName = "Tenor"
                                Case 3
                                    VoiceName = "Alto"
                                Case 4
                                    VoiceName = "Soprano"
                            End Select
                            If CurrentArea(Area, VoiceName) = 0 Then
                                Voice = VoiceCheck
                                Exit For
                            End If
                        Next
                    Else
                        For VoiceCheck = 1 To 4
                            Select Case VoiceCheck
                                Case 1
                                    VoiceName = "Bass"
                                Case 2
                                    VoiceName = "Tenor"
                                Case 3
                                    VoiceName = "Alto"
                                Case 4
                                    VoiceName = "Soprano"
                            End Select
                            If CurrentArea(Area, VoiceName) = 0 Then
                                Voice = VoiceCheck
                                Exit For
                            End If
                        Next
                    End If
                Else
                    For VoiceCheck = 4 To 1 Step -1
                        Select Case VoiceCheck
                            Case 1
                                VoiceName = "Bass"
                            Case 2
                                VoiceName = "Tenor"
                            Case 3
                                VoiceName = "Alto"
                            Case 4
                                VoiceName = "Soprano"
                        End Select
                        If CurrentArea(Area, VoiceName) = 0 Then
                            Voice = VoiceCheck
                            Exit For
                        End If
                    Next
                End If
                If Voice > 0 Then

                    ' Voice 1 to 4 maps to Bass, Tenor, Alto, Soprano. The free-voice searches
                    ' already pick an empty voice; this test stops a fixed indicator voice from
                    ' getting a second note in the area.
                    Select Case Voice - 1
                        Case 0
                            VoiceName = "Bass"
                        Case 1
                            VoiceName = "Tenor"
                        Case 2
                            VoiceName = "Alto"
                        Case 3
                            VoiceName = "Soprano"
                    End Select

                    If CurrentArea(Area, VoiceName) > 0 Then
                        Exit Sub
                    Else
                        ' Integer division gives 0 for voices 1 and 2 and 1 for voices 3 and 4, so
                        ' the upper voices use positions 25 higher. Example: Alto (3): (4 \ 2) - 1
                        ' = 1, and key 5 gives 18 + 25 = 43.
                        CheckIndex = ((Voice + 1) \ 2) - 1

                        NoteClick = NotesAreaX(Area)
                        SaveIndex = CurNoteIndex
                        ' Seventeen keys map to consecutive positions 10 to 26 in their listed
                        ' order; any other key leaves without placing a note.
                        Select Case e.KeyCode
                            Case Keys.X
                                Pitch = 10 + (CheckIndex * 25)
                            Case Keys.Z
                                Pitch = 11 + (CheckIndex * 25)
                            Case Keys.A
                                Pitch = 12 + (CheckIndex * 25)
                            Case Keys.Q
                                Pitch = 13 + (CheckIndex * 25)
                            Case Keys.D1
                                Pitch = 14 + (CheckIndex * 25)
                            Case Keys.D2
                                Pitch = 15 + (CheckIndex * 25)
                            Case Keys.D3
                                Pitch = 16 + (CheckIndex * 25)
                            Case Keys.D4
                                Pitch = 17 + (CheckIndex * 25)
                            Case Keys.D5
                                Pitch = 18 + (CheckIndex * 25)
                            Case Keys.D6
                                Pitch = 19 + (CheckIndex * 25)
                            Case Keys.D7
                                Pitch = 20 + (CheckIndex * 25)
                            Case Keys.D8
                                Pitch = 21 + (CheckIndex * 25)
                            Case Keys.D9
                                Pitch = 22 + (CheckIndex * 25)
                            Case Keys.D0
                                Pitch = 23 + (CheckIndex * 25)
                            Case Keys.O
                                Pitch = 24 + (CheckIndex * 25)
                            Case Keys.K
                                Pitch = 25 + (CheckIndex * 25)
                            Case Keys.M
                                Pitch = 26 + (CheckIndex * 25)
                            Case Else
                                Exit Sub
                        End Select
                        NoteY = NotesAreaY(Area, Pitch)
                        ' CurNoteIndex is cleared while the position is checked and put back on
                        ' both outcomes.
                        CurNoteIndex = 0
                        If Not BadPositionUD(Pitch, Area, Voice) And BadPosition(Pitch, Area, Voice) = 0 Then
                            CurNoteIndex = SaveIndex
                            ' The new note is loaded at the area's X and the position's Y, made
                            ' current and finished with MouseUp as a click would be. mClickIndex
                            ' returns to 0 so the mouse handlers don't see a drag in progress.
                            mClickIndex = Note.Load("W", NoteClick, NoteY, picScore, nColorCurrent)
                            Note.SetCurrentNote(mClickIndex, True)
                            Note.MouseUp(NoteClick, NoteY, picScore)
                            mClickIndex = 0
                            ' With a fixed voice the insert point moves on after every note;
                            ' otherwise only once the area holds four notes. When no next area
                            ' exists, frmBase.FinishKeyPress is called.
                            If fIndicator.lblVoice.Tag > 0 Then
                                If Not NextArea() Then
                                    frmBase.FinishKeyPress()
                                End If
                            Else
                                If CurrentArea(Area, "NoteCount") = 4 Then
                                    If Not NextArea() Then
                                        frmBase.FinishKeyPress()
                                    End If
                                End If
                            End If
                        Else
                            CurNoteIndex = SaveIndex
                            Beep()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the insert area forward to the area NextArea(False) returns, recolouring the old
    ''' position label and highlighting the new one, and sets StartPlayArea. Returns False when
    ''' there is no next area, and also when no insert area is set or it lies past the last area.
    ''' </summary>
    Private Function NextArea() As Boolean
        Dim next2 As Integer

        If CurInsertArea > 0 Then
            If CurInsertArea <= Score.AreaCount Then
                next2 = NextArea(False)
                If next2 > 0 Then
                    With CType(collblPos.Item(next2), Label)
                        .BackColor = clrCurInsert
                    End With
                    Call CheckNotePitch(CurInsertArea)
                    CurInsertArea = next2
                    StartPlayArea = next2
                    Return True
                Else
                    Return False
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the nearest enabled area before (Preview True) or after (False) CurInsertArea, or 0
    ''' when none. With a voice chosen in fIndicator, the area must also have no note in that voice.
    ''' </summary>
    Public Function NextArea(ByVal Preview As Boolean) As Integer
        Dim next1 As Integer
        Dim next2 As Integer
        Dim Side As Short

        ' Side is -1 for True (-1 * 2 + 1) and 1 for False and serves as the loop step. Example:
        ' CurInsertArea 5 with Preview True checks 4, 3, 2, 1.
        Side = (Preview * 2) + 1
        Dim Voice As String

        If Preview Then
            next1 = 1
        Else
            next1 = Score.AreaCount
        End If
        Voice = ""
        Select Case fIndicator.lblVoice.Tag
            Case 1
                Voice = "Bass"
            Case 2
                Voice = "Tenor"
            Case 3
                Voice = "Alto"
            Case 4
                Voice = "Soprano"
        End Select
        ' If the start already lies past the end for this step, the loop doesn't run and 0 is
        ' returned.
        For next2 = CurInsertArea + Side To next1 Step Side
            With CType(colChordLabel.Item(next2), ChordLabel)
                If .EnabledChordBox Then
                    If fIndicator.lblVoice.Tag > 0 Then
                        If CurrentArea(next2, Voice) = 0 Then ' Area Function
                            Return next2
                        End If
                    Else
                        Return next2
                    End If
                End If
            End With
        Next
    End Function

    ''' <summary>
    ''' Places the form at the origin, fits picScore to the client area less 50 pixels, turns on
    ''' KeyPreview so the form sees keys before its child controls, sets the correction delay to 300
    ''' ms and builds the initial tonality and score.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rectFMain As System.Drawing.Rectangle = fBase.ClientRectangle

        Me.Top = 0
        Me.Left = 0
        With picScore
            .Left = 0
            .Top = 0
            .Width = ClientRectangle.Width
            .Height = ClientRectangle.Height - 50
        End With
        Me.KeyPreview = True
        TimerCorrect.Interval = 300
        Call BuildTonality(0, True, 1)
        Call Score_Initialize(fMain.picScore, True)

    End Sub

    ''' <summary>
    ''' Mouse press on the score. A press while IsfPanel is set is swallowed and the flag cleared.
    ''' Without bars a new-score dialog opens. A left press starts a drag when the cursor isn't
    ''' Default, which picScore_MouseMove sets over notes and enabled areas; a right press on an
    ''' unlocked note opens an frmPanel next to the pointer.
    ''' </summary>
    Private Sub picScore_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScore.MouseDown
        Dim Area As Integer
        Dim NewScoreDialog As dlgNew
        Dim Index As Integer
        Dim pFPanel As frmPanel
        Dim pFPanel1 As frmPanel
        Dim rectFMain As System.Drawing.Rectangle
        Dim pCheckKey As Short
        Dim index1 As Integer
        Dim pPrec As Integer

        If IsfPanel Then
            IsfPanel = False
        Else
            If Score.Bars = 0 Then
                NewScoreDialog = New dlgNew
                NewScoreDialog.Tag = "New"
                NewScoreDialog.ShowDialog(Me)
            Else
                Index = Note.GetIndex(e.X, e.Y)
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    If picScore.Cursor <> Cursors.Default Then
                        ' CurArea records the area the drag started in; MouseMove and MouseUp
                        ' treat leaving it as an invalid drop.
                        CurArea = NotesArea(e.X, e.Y)
                        If Index > 0 Then
                            ' Drag X comes from the note itself so the note keeps its column.
                            DownX = cNote.LocationX(Index)

                        Else
                            DownX = e.X
                        End If
                        Note.MouseDown(e.X, NotesAreaY(e.Y), picScore, Index)
                    End If
                ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                    If Index > 0 Then
                        If Not cNote.Locked(Index) Then
                            Note.SetCurrentNote(Index, True)
                            pFPanel = New frmPanel
                            With pFPanel
                                ' A negative Top or Left means picScore is scrolled, so that
                                ' offset is added in; the base form's outer size minus its client
                                ' size adds its border, and the splitter distance adds the panel
                                ' on the left.
                                If picScore.Top < 0 Then
                                    .Top = (e.Y + picScore.Top + fBase.Height) - fBase.ClientRectangle.Height + 50
                                Else
                                    .Top = (e.Y + fBase.Height) - fBase.ClientRectangle.Height + 50
                                End If
                                If picScore.Left < 0 Then
                                    .Left = (e.X + picScore.Left + frmBase.SplitContainer3.SplitterDistance + frmBase.Width) - frmBase.ClientRectangle.Width + 5
                                Else
                                    .Left = (e.X + frmBase.SplitContainer3.SplitterDistance + frmBase.Width) - frmBase.ClientRectangle.Width + 5
                                End If
                                .Width = 72
                                .Show()
                            End With
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Last snapped Y sent to Note.MouseMove during a drag; set to 0 while not dragging so the next
    ''' drag always sends its first Y.
    ''' </summary>
    Dim LastDragY As Single
    ''' <summary>
    ''' Tracks the pointer. During a drag (mClickIndex &gt; 0) the note follows vertically inside
    ''' CurArea, the cursor shows No outside it, and the position label names the pitch. Otherwise
    ''' the cursor and labels reflect what is under the pointer: a note, an enabled area, or
    ''' neither; an enabled area's position label is widened to show the pitch name and the
    ''' previously widened one shrunk back.
    ''' </summary>
    Private Sub picScore_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScore.MouseMove
        Dim index As Integer
        Dim Area As Integer
        Dim PointerPitch As Short
        Dim PitchNum As Short
        Dim staffno As Short
        Dim NotePosition As Short
        Dim CurPos As Short
        Dim notestring As String
        Dim LinkedSign As SharpFlat
        Dim updwn As Short
        Dim ChordLabel As ChordLabel
        Dim Label As Object


        ' Coordinates are shown before the licence test, so they update for every user.
        fIndicator.LFPath.Text = e.X & "," & e.Y
        Area = NotesArea(e.X, e.Y)
        If IsLicense Then
            If mClickIndex > 0 Then
                If Area <> CurArea Then
                    picScore.Cursor = Cursors.No
                Else
                    picScore.Cursor = Cursors.Hand
                    ' Note.MouseMove runs only when the snapped Y changes, not on every pixel.
                    If NotesAreaY(e.Y) <> LastDragY Then
                        LastDragY = NotesAreaY(e.Y)
                        Note.MouseMove(DownX, LastDragY, picScore)
                        CurPosLabel.Text = GetNoteString(GetPitchNumber(GetPosition(e.X, LastDragY), False, Area), Area).Substring(User.LanguageMusical * 5, 5).TrimEnd

                    End If


                End If

            Else
                LastDragY = 0
                index = Note.GetIndex(e.X, e.Y)
                If index > 0 Then
                    fIndicator.LFPath.Text = "Voice=" & colNotes.Item(index).nVoice
                End If
                If index > 0 Then
                    If cNote.Visible(index) Then
                        If cNote.Locked(index) Then
                            picScore.Cursor = Cursors.Default
                        Else
                            picScore.Cursor = Cursors.Hand
                        End If
                        PitchNum = cNote.PitchNumber(index)
                        CurPos = GetPosition(e.X, e.Y)
                        PointerPitch = GetPitchNumber(CurPos, False, Area)
                        NotePosition = cNote.Position(index)
                        ' The name is shown only while the pointer's position equals the note's. A
                        ' note linked to a sharp or flat sign, by LinkItem first and LinkOther
                        ' otherwise, is named from its own pitch with the sign's direction and
                        ' name; other notes from the pointer pitch.
                        If CurPos = NotePosition Then
                            If cNote.LinkItem(index) > 0 Or cNote.LinkOther(index) > 0 Then
                                If cNote.LinkItem(index) > 0 Then
                                    LinkedSign = colSharpFlat.Item(cNote.LinkItem(index))
                                    updwn = LinkedSign.UpDown
                                Else
                                    LinkedSign = colSharpFlat.Item(cNote.LinkOther(index))
                                    updwn = LinkedSign.UpDown
                                End If
                                notestring = GetNoteString(PitchNum, Area, updwn, LinkedSign.Name).Substring(User.LanguageMusical * 5, 5).TrimEnd
                            Else
                                notestring = GetNoteString(PointerPitch, Area).Substring(User.LanguageMusical * 5, 5).TrimEnd
                            End If
                            CurPosLabel.Text = notestring
                        End If
                        fIndicator.Display(index)
                    End If
                Else
                    If Area > 0 Then
                        ChordLabel = colChordLabel(Area)
                        If ChordLabel.EnabledChordBox Then
                            picScore.Cursor = Cursors.Cross
                            Label = collblPos.Item(Area)
                            ' The label is widened only on entering a different area: 15 pixels
                            ' further left, 30 wider, height 12.
                            If Label.Tag <> CurPosIndex Then
                                With Label
                                    .Visible = False
                                    .Left -= 15
                                    .Width += 30
                                    .Height = 12
                                    If CurPosIndex > 0 Then
                                        With collblPos.Item(CurPosIndex)
                                            ' A width above 8 marks the old label as still
                                            ' widened, so it isn't shrunk twice.
                                            If .Width > CType(8, Short) Then
                                                .Visible = False
                                                ' Restored height is 8 where (Tag + Resolution - 1)
                                                ' Mod Resolution is 0 and 6 otherwise. Example with
                                                ' Resolution 4: tag 1 gives 4 Mod 4 = 0, height 8;
                                                ' tag 2 gives 5 Mod 4 = 1, height 6; so areas 1, 5,
                                                ' 9 get the taller mark.
                                                If (CInt(collblPos.Item(CurPosIndex).Tag) + Score.Resolution - 1) Mod Score.Resolution > 0 Then
                                                    .Height = CType(6, Short)
                                                Else
                                                    .Height = CType(8, Short)
                                                End If
                                                .Width -= 30
                                                .Left += 15
                                                .Visible = True
                                            End If
                                        End With
                                    End If
                                    .Visible = True
                                End With
                                CurPosIndex = Area
                                CurPosLabel.Text = ""
                                CurPosLabel = collblPos.Item(Area)
                            End If
                            CurPosLabel.Text = GetNoteString(GetPitchNumber(GetPosition(e.X, e.Y), False, Area), Area).Substring(User.LanguageMusical * 5, 5).TrimEnd
                        Else
                            picScore.Cursor = Cursors.Default
                            ' Leaving for a disabled area clears and restores the widened label
                            ' the same way and resets CurPosIndex.
                            If CurPosIndex > 0 Then
                                With collblPos.Item(CurPosIndex)
                                    .Text = ""
                                    .Visible = False
                                    If (CInt(.Tag) + Score.Resolution - 1) Mod Score.Resolution > 0 Then
                                        .Height = CType(6, Short)
                                    Else
                                        .Height = CType(8, Short)
                                    End If
                                    .Width -= 30
                                    .Left += 15
                                    .Visible = True
                                End With
                                CurPosIndex = 0
                            End If
                        End If
                    Else
                        picScore.Cursor = Cursors.Default
                        ' Same restore when the pointer is over no area.
                        If CurPosIndex > 0 Then
                            With collblPos.Item(CurPosIndex)
                                .Text = ""
                                .Visible = False
                                If (CInt(.Tag) + Score.Resolution - 1) Mod Score.Resolution > 0 Then
                                    .Height = CType(6, Short)
                                Else
                                    .Height = CType(8, Short)
                                End If
                                .Width -= 30
                                .Left += 15
                                .Visible = True
                            End With
                            CurPosIndex = 0
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends a drag. Released in CurArea, the note is dropped at the area's X and the snapped Y;
    ''' released elsewhere, it is moved back to its stored location and finished there. Focus
    ''' returns to the form for keyboard input.
    ''' </summary>
    Private Sub picScore_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picScore.MouseUp
        Dim Area As Integer
        Dim PosX As Single
        Dim PosY As Single

        If mClickIndex > 0 Then
            Area = NotesArea(e.X, e.Y)
            If Area = CurArea Then
                Note.MouseUp(NotesAreaX(NotesArea(e.X, e.Y)), NotesAreaY(e.Y), picScore)
            Else
                PosX = cNote.LocationX(mClickIndex)
                PosY = cNote.LocationY(mClickIndex)
                Note.Move(mClickIndex, PosX, PosY, nColorCurrent)
                Note.MouseUp(PosX, PosY, sender)
            End If
            DownX = 0
        End If
        Me.Select()
    End Sub
    ''' <summary>
    ''' Left click on a position label toggles it as the insert area. CheckNotePitch first recolours
    ''' the old insert label so its highlight goes; clicking the current one clears the insert area
    ''' and resets StartPlayArea to 1. Example: insert area 3, click on 5: label 3 is recoloured, 5
    ''' highlighted and made the play start.
    ''' </summary>
    Public Sub lblPos_Click(ByVal sender As Label, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim Area As Integer
        Dim lblPos As Label
        Dim Voice As Short

        Area = CType(sender.Tag, Integer)
        If IsLicense Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                lblPos = collblPos.Item(Area)
                If CurInsertArea > 0 Then
                    Call CheckNotePitch(CurInsertArea)
                    If CurInsertArea <> Area Then
                        CurInsertArea = Area
                        StartPlayArea = Area
                        lblPos.BackColor = clrCurInsert
                    Else
                        CurInsertArea = 0
                        StartPlayArea = 1
                    End If
                Else
                    CurInsertArea = Area
                    StartPlayArea = Area
                    lblPos.BackColor = clrCurInsert
                End If
            End If
        End If
        fMain.Select()
    End Sub
    ''' <summary>
    ''' Plays from the position label the menu opened on: after the old insert label is recoloured,
    ''' that label becomes both insert area and play start.
    ''' </summary>
    Private Sub PlayToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlayToolStripMenuItem.Click
        Dim Pos As Short
        Dim PosLabel As Label

        Call fControl.Stop_Music()
        PosLabel = PlayContextMenuStrip.SourceControl
        If CurInsertArea > 0 Then
            Call CheckNotePitch(CurInsertArea)
        End If
        StartPlayArea = PosLabel.Tag
        CurInsertArea = PosLabel.Tag
        PosLabel.BackColor = clrCurInsert

        Call fControl.Play_Music(StartPlayArea)
    End Sub
    ''' <summary>
    ''' Tells whether Area's notes fit the half-cadence chord. Enabled notes in the area are
    ''' gathered, or, when there are none, enabled notes of earlier areas in the same bar. In a base
    ''' area a bass note must match chord entry 0; otherwise a soprano note must match one of
    ''' entries 1 to 5. Matching compares each pitch relative to the key.
    ''' </summary>
    Private Function HalfCadence(ByVal Area As Integer) As Boolean
        Dim CadenceChord As Chord
        Dim KeyOffset As Short
        Dim AreaNotes As Collection
        Dim AreaNoteIndexes As Collection
        Dim clsNote As clsNotes
        Dim Found As Short
        Dim PlusMinus As Short
        Dim index As Integer
        Dim next1 As Integer
        Dim i As Integer
        Dim next2 As Integer
        Dim next3 As Integer
        Dim next4 As Integer
        Dim next5 As Integer

        CadenceChord = colChords(CStr(4 - (1000 * Score.IsMinor(Area))))
        ' Mod 12 of pitch + 60 - KeyOffset gives the pitch class relative to the key. Example:
        ' tonality 1, minor flag 0, KeyOffset 7, pitch 67: (67 + 60 - 7) Mod 12 = 0.
        KeyOffset = Score.Tonality(Area) * 7 + Score.IsMinor(Area) * 3
        AreaNotes = New Collection
        AreaNoteIndexes = New Collection
        PlusMinus = (Score.IsBase(Area) + 1) * 3 + 1
        HalfCadence = False
        ' clsNote(next1) gives a note's area, as cNote(Index) does elsewhere; each NoteIndex is
        ' kept alongside so the per-note properties can be read below.
        For next1 = 1 To colNotes.Count
            clsNote = colNotes.Item(next1)

            With clsNote
                If .Enabled(next1) And clsNote(next1) = Area Then
                    AreaNotes.Add(clsNote, .NoteIndex(next1))
                    AreaNoteIndexes.Add(.NoteIndex(next1))
                End If
            End With
        Next

        ' Fallback for an area with no notes of its own.
        If AreaNotes.Count = 0 Then

            For next2 = 1 To colNotes.Count
                clsNote = colNotes.Item(next2)
                With clsNote
                    If .Enabled(next2) And .Bar(next2) = BarsForArea(Area) And clsNote(next2) < Area Then
                        AreaNotes.Add(clsNote, .NoteIndex(next2))
                        AreaNoteIndexes.Add(.NoteIndex(next2))
                    End If
                End With
            Next
        End If
        For next3 = 1 To AreaNotes.Count
            clsNote = AreaNotes.Item(next3)
            With clsNote
                If Score.IsBase(Area) Then
                    If (.Voice(AreaNoteIndexes(next3)) = 1) And ((.PitchNumber(AreaNoteIndexes(next3)) + 60 - KeyOffset) Mod 12 = CadenceChord(0)) Then
                        Found = 1
                    End If
                Else
                    For next4 = 1 To 5
                        If (.Voice(AreaNoteIndexes(next3)) = 4) And (((.PitchNumber(AreaNoteIndexes(next3)) + 60 - KeyOffset) Mod 12) = CadenceChord(next4)) Then
                            Found = 1
                        End If
                    Next
                End If
            End With
        Next

        ' One match is enough; with none the function returns its default False.
        If Found = 1 Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds the break menu fresh on each opening and cancels it unless EditNewToolStripSeparator
    ''' is visible and ChangekeyToolStripBtn is unchecked. A locked label offers only Unlock. An
    ''' unlocked one offers a half-cadence Set or Remove when HalfCadence finds the notes fit, and
    ''' Lock when the area has no notes. With no items the menu is cancelled.
    ''' </summary>
    Private Sub BreakContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BreakContextMenuStrip.Opening
        Dim ItemCount As Short
        Dim ChordLabel As ChordLabel
        Dim menuitemBreak As ToolStripMenuItem
        Dim menuitemLock As ToolStripMenuItem
        Dim menuitemUnlock As ToolStripMenuItem
        Dim fmessage1 As frmMessage

        If frmBase.EditNewToolStripSeparator.Visible And Not frmBase.ChangekeyToolStripBtn.Checked Then 'Menu
            BreakContextMenuStrip.Items.Clear()
            ChordLabel = BreakContextMenuStrip.SourceControl
            With fMessage
                If ChordLabel.Locked Then
                    menuitemUnlock = New ToolStripMenuItem
                    menuitemUnlock.Text = .StringDisplay(71)
                    menuitemUnlock.Tag = "UnLock"
                    BreakContextMenuStrip.Items.Add(menuitemUnlock)

                    AddHandler menuitemUnlock.Click, AddressOf BreakToolStripMenuItem_Click
                    ItemCount += 1
                Else
                    If HalfCadence(ChordLabel.Area) Then
                        menuitemBreak = New ToolStripMenuItem
                        If ChordLabel.HalfCadence = True Then
                            menuitemBreak.Text = .StringDisplay(73)
                            menuitemBreak.Tag = "Remove"
                        Else
                            menuitemBreak.Text = .StringDisplay(72)
                            menuitemBreak.Tag = "Set"
                        End If
                        AddHandler menuitemBreak.Click, AddressOf BreakToolStripMenuItem_Click
                        BreakContextMenuStrip.Items.Add(menuitemBreak)
                        ItemCount += 1
                    End If


                    If CurrentArea(ChordLabel.Area, "NoteCount") = 0 Then
                        menuitemLock = New ToolStripMenuItem
                        menuitemLock.Text = .StringDisplay(70)
                        menuitemLock.Tag = "Lock"
                        BreakContextMenuStrip.Items.Add(menuitemLock)
                        AddHandler menuitemLock.Click, AddressOf BreakToolStripMenuItem_Click
                        ItemCount += 1
                    End If
                End If
            End With
            If ItemCount = 0 Then
                e.Cancel = True
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the item chosen, by its Tag, to the label the menu opened on. Lock also clears the
    ''' half cadence and disables the chord box, which NextArea and picScore_MouseMove then pass
    ''' over; Unlock enables it again. Each choice marks the score edited.
    ''' </summary>
    Private Sub BreakToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Menuitem As ToolStripMenuItem
        Dim chordLabel As ChordLabel
        Dim pobject As Object

        Menuitem = sender
        chordLabel = BreakContextMenuStrip.SourceControl
        With chordLabel
            Select Case Menuitem.Tag
                Case "Remove"
                    .HalfCadence = False
                    .BackColor = clrChordDefault
                Case "Set"
                    .HalfCadence = True
                    .BackColor = clrHalfCadence
                Case "UnLock"
                    .Locked = False
                    .EnabledChordBox = True
                    .BackColor = clrChordDefault
                Case "Lock"
                    .Locked = True
                    .EnabledChordBox = False
                    .HalfCadence = False
                    .BackColor = clrChordDisable
            End Select
        End With
        Call SetEdit(True)
    End Sub

    ''' <summary>
    ''' One-shot: the timer switches itself off before correcting CorrectArea, so each scheduling
    ''' gives one correction.
    ''' </summary>
    Private Sub TimerCorrect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCorrect.Tick
        TimerCorrect.Enabled = False
        Call cCorrect.Correct_Area(CorrectArea)
    End Sub

    ''' <summary>
    ''' Any change of selection in a chord box marks the score edited.
    ''' </summary>
    Private Sub ChordBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChordBox.SelectedIndexChanged
        Call SetEdit(True)
    End Sub
End Class
