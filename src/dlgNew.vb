''' <summary>
''' Dialog that collects the settings of a new score, or of the current score when Tag is "Edit",
''' and writes them into the shared Score, ScorePlus and User objects on confirmation. dlgNew_Load
''' fills the controls from Score in edit mode, otherwise from InitNew.txt in the user data folder
''' or from defaults. The major/minor radio handler rebuilds the chord tree through ChangeTreeView.
''' The two colTreeViewCheck slots keep flattened tree check states so a mode switch or a later
''' session can restore them. OK_Button_Click validates, rebuilds chords and drawing, and saves
''' InitNew.txt in the order the load reads it.
''' </summary>
Public Class dlgNew

    ''' <summary>
    ''' Last resolution value the spinner settled on. nudResolution_ValueChanged compares the new
    ''' value against it to tell whether the user stepped up or down before snapping 3 and 5 to 7 to
    ''' a neighbouring allowed value.
    ''' </summary>
    Private nudResolutionValue As Short
    ''' <summary>
    ''' While True, trvChord_AfterCheck does not copy a node's check state to its children, so code
    ''' that restores individual leaf and group states is not overwritten by the cascade. Every path
    ''' that sets it clears it again, including the early exits in TreeViewNodesSet.
    ''' </summary>
    Private bolNodeCheckAuto As Boolean
    Private CopyrightMessage As Boolean
    ''' <summary>
    ''' Two slots of flattened trvChord check states in pre-order (root, then each group followed by
    ''' its leaves): slot 0 for the minor tree, slot 1 for the major tree, matching CInt(minor) + 1.
    ''' Created in dlgNew_Load, filled by NodesSetCollection or from InitNew.txt, and replayed by
    ''' TreeViewNodesSet.
    ''' </summary>
    Private colTreeViewCheck(1) As Collection
    Private colCheckedMajor As New Collection
    Private colCheckedMinor As New Collection

    ''' <summary>
    ''' Commits the dialog. Validation and the edit-mode truncation prompt return before any state
    ''' changes. The Score fields and arrays are rewritten next, then the chord list. Then the score
    ''' drawing is rebuilt: fully for New, relocated for an edit that changed the bar count. Only
    ''' after that are the main form, the indicator and InitNew.txt updated and the dialog closed
    ''' with OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim intBars As Integer = Convert.ToInt32(nudBars.Value)
        Dim intTimeUpper As Integer = Convert.ToInt32(nudTimeUpper.Value)
        Dim shtResolution As Short = Convert.ToInt16(nudResolution.Value)
        ' Number of positions in the score: bars times beats per bar times subdivisions per beat.
        ' For example, 8 bars of 4 beats at resolution 2 gives 64. It bounds note areas and sizes
        ' the per-position arrays below.
        Dim lngAreaCount As Integer = intBars * intTimeUpper * shtResolution
        ' Kept so the ID check can roll Bars back, and so edit mode can tell whether notes need
        ' relocating after the bar count changed.
        Dim intBarsOld As Integer = Score.Bars
        Dim strDrop As String = ""
        Dim shtMissingCount As Short
        Dim strTitle As String = txtTitle.Text.Trim

        ' Both missing fields are collected first so one message names all of them, joined by a
        ' comma. The handler then returns before anything is changed.
        If strTitle = "" Then
            strDrop = fMessage.StringDisplay(67)
            shtMissingCount += 1
        End If
        If txtCopyright.Text = "" Then
            If strDrop <> "" Then
                strDrop += ","
            End If
            strDrop += fMessage.StringDisplay(65)
            shtMissingCount += 1
        End If
        If shtMissingCount > 0 Then
            MessageBox.Show(strDrop & fMessage.StringWord(465), fMessage.StringWord(301), MessageBoxButtons.OK)
            Exit Sub
        End If

        ' The wait cursor is reset on each early exit below and at the end of the handler.
        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        '1Base-Note Check and delete
        If Me.Tag = "Edit" Then
            ' In edit mode, shrinking the score can leave notes past the new last position. The
            ' first such note triggers one confirmation. Cancel restores the cursor and leaves
            ' everything untouched. OK stops the scan and lets the relocation further down disable
            ' those notes.
            For shtNote As Integer = 1 To colNotes.Count
                Dim objNote As clsNotes = colNotes(shtNote)
                If objNote(shtNote) > lngAreaCount Then
                    If MessageBox.Show(fMessage.StringWord(420), fMessage.StringDisplay(34), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                        Me.Cursor = Windows.Forms.Cursors.Default
                        Exit Sub
                    Else
                        Exit For
                    End If
                End If
            Next
        End If

        With Score
            '小節、拍子、解像度の保存
            Score.Bars = intBars
            ' Score.Bars is written before the ID check. If that check fails, only Bars is put
            ' back; the other fields written here keep their new values.
            .Resolution = shtResolution
            Score.TimeSignature_Lower = cmbTimeLower.Text
            Score.TimeSignature_Upper = intTimeUpper
            '曲名の読み取り
            Score.Title = strTitle
            '総音数のセット
            Score.AreaCount = lngAreaCount
            ' Each per-position array gets AreaCount + 1 elements, indices 0 to AreaCount, so with
            ' 64 positions the indices 0 to 64 exist. The loops below give every element the same
            ' mode, key and exercise part.
            Score.IsMinor = New Boolean(lngAreaCount) {}
            Score.Tonality = New Short(lngAreaCount) {}
            Score.IsBase = New Boolean(lngAreaCount) {}
            Dim i As Integer
            '短調、シャープ数、主音パートのセット
            For i = 0 To lngAreaCount
                Score.IsMinor(i) = rbtMinor.Checked
            Next
            For i = 0 To lngAreaCount
                ' Turns the combo index into a signed key number. CInt(True) is -1. For major,
                ' index 7 gives 0, index 0 gives 7 and index 13 gives -6. For minor, the default
                ' index 6 gives (6 - 7) * -1 - 1 = 0, and index 0 gives 6. dlgNew_Load inverts
                ' this with 7 + CInt(IsMinor) - Tonality.
                Score.Tonality(i) = CShort((cmbTonality.SelectedIndex - 7) * -1 + CInt(Score.IsMinor(i)))
                Score.IsBase(i) = rbtExeBass.Checked
            Next
            '練習問題の有無のセット
            Score.IsExercises = chkExercises.Checked
            Score.ChordAssistant = Convert.ToInt16(nudChordAssistant.Value)
            Score.CorrectionLevel = Convert.ToInt16(nudCorrection.Value)
            Score.Copyright = txtCopyright.Text
            ' The ID depends on the application's product name. One product takes txtID as typed,
            ' another prefixes it with "User_", and the third sets a fixed ID chosen by which
            ' entry check IsEntry accepts. Any other product name leaves Score.ID as it was.
            Select Case Application.ProductName
                Case "DeskTopHarmony2"
                    Score.ID = txtID.Text
                Case "DeskTopHarmonyCE Light"
                    If IsEntry("CEL2") Then
                        Score.ID = "Lser_TTLEWING"
                    ElseIf IsEntry("CEL1") Then
                        Score.ID = "Lser_TOMBLUES"
                    Else
                        Score.ID = "Lser_Trial"
                    End If
                Case "DeskTopHarmonyCE"
                    Score.ID = "User_" & txtID.Text
            End Select
            ' "User_" alone means txtID was empty in the branch that adds the prefix. The old bar
            ' count is put back, so OK again after the ID is given still sees the change.
            If Score.ID = "" Or Score.ID = "User_" Then
                Score.Bars = intBarsOld
                MessageBox.Show(fMessage.StringWord(460), fMessage.StringWord(301), MessageBoxButtons.OK)
                Me.Cursor = Windows.Forms.Cursors.Default
                Exit Sub
            End If

            '2Base以降の和音のセット
            Dim intChord As Integer = CInt(chkChangeKey.Checked) + 2
            intChord += (CInt(chkNotHarmony.Checked) + 2) * 10
            intChord += (CInt(chkInterval.Checked) + 2) * 100
            For i = 3 To 8
                intChord += 2 * 10 ^ i
            Next
            ' The same three options are also kept as separate flags on ScorePlus. The key-change
            ' button further down and dlgNew_Load in edit mode read those flags.
            Score.IntBoolean1 = intChord
            ScorePlus.ChangeKey = chkChangeKey.Checked
            ScorePlus.NotHarmony = chkNotHarmony.Checked
            ScorePlus.OverInterval = chkInterval.Checked
            Score.IsSample = chkSample.Checked
            Score.CommentURL = txtURL.Text
            Score.Advice = txtAdvice.Text
            fBase.StatusStrip1.Items(1).Text = Score.Title
            ' The voice ranges are copied from User into the score before the extreme positions
            ' are derived from the soprano top and the bass bottom.
            .RangeAltH = User.RangeAltH
            .RangeAltL = User.RangeAltL
            .RangeBasH = User.RangeBasH
            .RangeBasL = User.RangeBasL
            .RangeSopH = User.RangeSopH
            .RangeSopL = User.RangeSopL
            .RangeTnrH = User.RangeTnrH
            .RangeTnrL = User.RangeTnrL
            MaxPosition = GetPosition(.RangeSopH, 4, 0)
            MinPosition = GetPosition(.RangeBasL, 1, 0)
            ' ArrayPitch gets one row per position, the same product as AreaCount, with columns 0
            ' to 8.
            ReDim ArrayPitch(.Bars * .Resolution * .TimeSignature_Upper, 8)
        End With

        '和音関連
        colChords.Clear()
        ' The chord list is rebuilt from scratch: every checked third-level node with a non-empty
        ' tag is loaded. Category and group nodes are never loaded.
        colChordsPlus.Clear()
        With trvChord
            For i1 As Integer = 0 To .Nodes.Count - 1
                For i2 As Integer = 0 To .Nodes.Item(i1).Nodes.Count - 1
                    For i3 As Integer = 0 To .Nodes.Item(i1).Nodes.Item(i2).Nodes.Count - 1
                        Dim strTag As String = CStr(.Nodes.Item(i1).Nodes.Item(i2).Nodes.Item(i3).Tag)
                        If .Nodes.Item(i1).Nodes.Item(i2).Nodes.Item(i3).Checked And strTag <> "" Then
                            ' Minor chords are loaded with 1000 added to the tag, so tag 31 loads
                            ' 1031. dlgNew_Load undoes this offset when it matches tags in edit
                            ' mode.
                            If Score.IsMinor(0) Then
                                cChord.Load(CInt(strTag) + 1000)
                            Else
                                cChord.Load(CInt(strTag))
                            End If
                        End If
                    Next
                Next
            Next
        End With

        ' A new score redraws both picture boxes from scratch. The score picture stays hidden and
        ' the progress bar stays shown until the drawing is done.
        If Me.Tag = "New" Then '新規作成の場合
            With frmBase
                fMain.picScore.Visible = False
                .PrgBar.Visible = True
                Score_Initialize(fChord.picChord, True)
                Score_Initialize(fMain.picScore, True)
                .PrgBar.Visible = False
                fMain.picScore.Visible = True

                If Score.IsExercises Then '一問一答かつ新規作成ならば、初記譜した段階から和音解答を入力したいため
                    ' In exercise mode the edit buttons are enabled and the freeze button is put
                    ' into its unfrozen look, unchecked and tagged "Freeze".
                    .EditNewToolStripButtons(True)
                    With .FreezeToolStripBtn
                        .Image = My.Resources.btnUnFreeze1
                        .ToolTipText = fMessage.StringWord(112)
                        .Tag = "Freeze"
                        .Checked = False
                    End With
                    .FreezToolStripMenuItem.Checked = False
                Else
                    .EditNewToolStripButtons(False)
                End If
            End With
            Score.UnLock = True
        Else
            ' In edit mode, notes, accidentals and ties are redrawn only when the bar count
            ' changed. Each collection is first copied into a temporary one, with items beyond the
            ' new AreaCount disabled and parked at area 1. The items are then re-added and drawn
            ' after Score_Initialize.
            If intBarsOld <> Score.Bars Then
                Dim colNotesTmp As New Collection
                Dim colSharpFlatTmp As New Collection
                Dim colTiesTmp As New Collection
                For shtNote As Integer = 1 To colNotes.Count
                    Dim objNote As clsNotes = colNotes(shtNote)
                    ' A note beyond the new last position stays in the list, so its position in
                    ' the list and the note indices that accidentals and ties refer to stay the
                    ' same. It is disabled and moved to area 1, so the drawing loop below skips
                    ' it.
                    If objNote(shtNote) > Score.AreaCount Then
                        objNote.Enabled(shtNote) = False
                        objNote(shtNote) = 1
                    End If
                    colNotesTmp.Add(colNotes(shtNote))
                Next
                For shtNote As Integer = 1 To colSharpFlat.Count
                    Dim objSharpFlat As SharpFlat = colSharpFlat(shtNote)
                    ' Accidentals past the end are both disabled and hidden; the redraw below
                    ' requires both flags to be set.
                    If objSharpFlat.Area > Score.AreaCount Then
                        objSharpFlat.Enabled = False
                        objSharpFlat.Visible = False
                        objSharpFlat.Area = 1
                    End If
                    colSharpFlatTmp.Add(colSharpFlat(shtNote))
                Next
                For shtNote As Integer = 1 To colTies.Count
                    Dim objTie As Ties = colTies(shtNote)
                    ' A tie whose end lies beyond the new last position is disabled and its areas
                    ' reset. The first note in the copy with the same tie index is cleared to 0,
                    ' so it no longer refers to the removed tie.
                    If objTie.AreaE(shtNote) > Score.AreaCount Then
                        objTie.Enabled(shtNote) = False
                        objTie.AreaE(shtNote) = 1
                        objTie(shtNote) = 1
                        For shtNote2 As Integer = 1 To colNotesTmp.Count
                            Dim objNoteTmp As clsNotes = colNotesTmp(shtNote2)
                            If objNoteTmp.TieIndex(shtNote2) = objTie.TieIndex(shtNote) Then
                                objNoteTmp.TieIndex(shtNote2) = 0
                                Exit For
                            End If
                        Next
                    End If
                    colTiesTmp.Add(colTies(shtNote))
                Next

                fMain.picScore.Visible = False
                frmBase.PrgBar.Visible = True
                Score_Initialize(fMain.picScore, True)
                ' Notes are placed first, because the accidentals below read their coordinates
                ' from the linked note and the ties are drawn between note indices. Each position
                ' comes from NotesAreaX for the note's area plus its horizontal slide, and from
                ' NotesAreaY for its area and pitch position. Only enabled notes within the score
                ' are painted.
                For shtNote As Integer = 1 To colNotesTmp.Count
                    Dim objNote As New clsNotes(shtNote)
                    objNote = colNotesTmp(shtNote)
                    colNotes.Add(objNote)
                    With objNote
                        Dim sngLocationX As Single = NotesAreaX(objNote(shtNote)) + .Slide(shtNote)
                        Dim sngLocationY As Single = NotesAreaY(objNote(shtNote), CInt(.Position(shtNote)))
                        .LocationX(shtNote) = sngLocationX
                        .LocationY(shtNote) = sngLocationY
                        If .Enabled(shtNote) And objNote(shtNote) <= Score.AreaCount Then
                            Note.Note_PaintFlag(.NotesName(shtNote), sngLocationX, sngLocationY, fMain.picScore, Brushes.Black)
                            Note.Note_Paste(shtNote)
                        End If
                    End With
                Next
                ' MaxNotesIndex also counts the disabled notes, since they remain in colNotes.
                MaxNotesIndex = colNotesTmp.Count

                For shtNote As Integer = 1 To colSharpFlatTmp.Count
                    Dim srgTmpTone As New SharpFlat
                    srgTmpTone = colSharpFlatTmp(shtNote)
                    With srgTmpTone
                        ' Visible, enabled accidentals take the coordinates of the note they are
                        ' linked to, which were just recomputed, before being drawn.
                        If .Enabled And .Visible Then
                            .LocationX = cNote.LocationX(.LinkNote)
                            .LocationY = cNote.LocationY(.LinkNote)
                            .Draw(.Name, Brushes.Black, fMain.picScore, .LocationX, .LocationY)
                        End If
                    End With
                    colSharpFlat.Add(srgTmpTone)
                Next

                For shtNote As Integer = 1 To colTiesTmp.Count
                    Dim objTies As New Ties
                    objTies = colTiesTmp(shtNote)
                    colTies.Add(objTies)
                    ' Only enabled ties are drawn, but every tie is re-added so that the
                    ' collection keeps its order.
                    If objTies.Enabled(shtNote) Then
                        Tie.Draw_Tie(objTies.TieIndex(shtNote), objTies.NoteIndex1(shtNote), objTies.NoteIndex2(shtNote), fMain.picScore)
                    End If
                Next

                frmBase.PrgBar.Visible = False
                fMain.picScore.Visible = True
            End If
            ' ChordTreeView runs on every edit commit, whether or not the bar count changed.
            ChordTreeView()
        End If

        With frmBase.ChangekeyToolStripBtn
            ' Both branches uncheck the key-change button and reset its text. Only its visibility
            ' follows the ChangeKey option.
            If ScorePlus.ChangeKey Then
                .Visible = True
                .Checked = False
                .Text = fMessage.StringDisplay(36)
            Else
                .Visible = False
                .Checked = False
                .Text = fMessage.StringDisplay(36)
            End If
        End With
        '>>'連番ファイルの局番検索
        Dim intSuffixNumber As Integer
        Dim shtSuffixDelimited As Integer
        Dim intSuffix As Integer
        ' Splits the title into a text prefix and a trailing number, so the next new score can
        ' propose the following name. Scanning from the end, each longer suffix that parses as an
        ' integer replaces the number, and the first one that fails marks the split. For
        ' "Etude12", "2" and "12" parse and "e12" fails at position 5, giving prefix "Etude" and
        ' number 12. A title with no trailing digits keeps the whole title with number 0. An
        ' all-digit title gives an empty prefix.
        For shtStr As Integer = strTitle.Length To 1 Step -1
            ' Int32.TryParse also accepts leading spaces, so in "Song 12" the suffix " 12" parses
            ' and the split falls at position 4. The prefix becomes "Song" without the space.
            If Int32.TryParse(strTitle.Substring(shtStr - 1, strTitle.Length - shtStr + 1), intSuffix) Then
                intSuffixNumber = intSuffix
            Else
                shtSuffixDelimited = shtStr
                Exit For
            End If
        Next
        ' If the longest parsed suffix had a minus sign, the sign stays in the prefix and the
        ' number is stored positive: "Etude-3" gives prefix "Etude-" and number 3.
        If intSuffixNumber < 0 Then shtSuffixDelimited += 1 'マイナス記号の削除
        User.FileNumberDefault = Math.Abs(intSuffixNumber)
        User.FileNameBefore = strTitle.Substring(0, shtSuffixDelimited)
        '<<

        User.ChordAssist = Convert.ToInt16(nudChordAssistant.Value)
        ' These User values are what dlgNew_Load falls back on when no InitNew.txt exists.
        ' FileNameBefore and FileNumberDefault feed the title it proposes.
        User.CorrectLevel = Convert.ToInt16(nudCorrection.Value)
        User.FixLength = False
        User.Copyright = txtCopyright.Text
        User.TextID = txtID.Text

        With frmBase
            ' Fixed-length mode is switched off and the Fix button restored to its Auto look each
            ' time the dialog is committed.
            .FixToolStripButton.Checked = False
            .FixToolStripButton.Text = "Auto"
            .FixedLengthFToolStripMenuItem.Checked = False
            .FixToolStripButton.Image = My.Resources.btnFixB5a
            User.FixLength = False
            .FixToolStripButton.ToolTipText = fMessage.StringWord(80)
            ' The main form's title gets an asterisk while IsEdit is set.
            If IsEdit Then
                .lblTitle.Text = Score.Title & "*"
            Else
                .lblTitle.Text = Score.Title
            End If
            ' The main form's spinners are capped at the levels chosen here. The cap is set before
            ' the value, and the value written equals the cap.
            .nudChordAssistant.Maximum = nudChordAssistant.Value
            .nudCorrection.Maximum = nudCorrection.Value
            .nudChordAssistant.Value = Score.ChordAssistant
            .nudCorrection.Value = Score.CorrectionLevel
        End With

        With fIndicator
            ' KeyString returns fixed-width 5-character fields. User.LanguageMusical picks the
            ' field, so 1 takes characters 5 to 9, and TrimEnd drops the padding. Tonality(1)
            ' equals Tonality(0) here, because every element was filled with the same value.
            .lblKeySignature.Text = .KeyString(Score.Tonality(1), Score.IsMinor(0)).Substring(User.LanguageMusical * 5, 5).TrimEnd
            .Display(Score.FileName, Score.FilePath, Score.Parent)
        End With

        Dim StreamW As System.IO.StreamWriter
        Dim InitFile As String
        ' InitNew.txt keeps one value per line in a fixed order, and dlgNew_Load reads it back
        ' line by line. Adding, removing or reordering a WriteLine here without the same change
        ' there shifts every later value. The file is overwritten on each commit.
        InitFile = Application.UserAppDataPath & "\" & "InitNew.txt"
        StreamW = New System.IO.StreamWriter(InitFile, False, System.Text.Encoding.Default)
        With StreamW
            Try

                .WriteLine(nudBars.Value)
                .WriteLine(nudTimeUpper.Value)
                .WriteLine(cmbTimeLower.SelectedIndex)
                .WriteLine(nudResolution.Value)
                .WriteLine(rbtMinor.Checked)
                .WriteLine(cmbTonality.SelectedIndex)
                .WriteLine(chkExercises.Checked)
                .WriteLine(rbtExeBass.Checked)
                .WriteLine(nudChordAssistant.Value)
                .WriteLine(nudCorrection.Value)
                .WriteLine(txtCopyright.Text)
                .WriteLine(txtID.Text)
                .WriteLine(txtURL.Text)
                .WriteLine(txtAdvice.Text)
                .WriteLine(chkSample.Checked)
                .WriteLine(chkChangeKey.Checked)
                .WriteLine(chkNotHarmony.Checked)
                .WriteLine(chkInterval.Checked)

                ''和音
                NodesSetCollection(CInt(rbtMinor.Checked) + 1)

                ' Just before this, the current tree is stored into its mode's slot: CInt(minor) +
                ' 1, so 1 for major and 0 for minor. The other slot still holds what the last mode
                ' switch stored. Each slot is written as a count line followed by that many
                ' True/False lines.
                .WriteLine(colTreeViewCheck(0).Count)
                For shtCollection As Integer = 1 To colTreeViewCheck(0).Count
                    .WriteLine(colTreeViewCheck(0).Item(shtCollection))
                Next

                .WriteLine(colTreeViewCheck(1).Count)
                For shtCollection As Integer = 1 To colTreeViewCheck(1).Count
                    .WriteLine(colTreeViewCheck(1).Item(shtCollection))
                Next
            Catch ex As Exception
                ' A write error is reported but does not stop the commit, and Finally always
                ' closes the file.
                MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                .Close()
            End Try
        End With

        ''''Indicatorの変更'
        With fIndicator
            ' The indicator is set a second time, now with every field filled and the key label
            ' made visible.
            .lblKeySignature.Text = .KeyString(Score.Tonality(0), Score.IsMinor(0)).Substring(User.LanguageMusical * 5, 5).TrimEnd
            .Display(Score.FileName, Score.FilePath, Score.Parent)
            .lblKeySignature.Visible = True
            .lblSample.Visible = False
            .lblTitle.Text = Score.Title
            .lblBars.Text = Score.Bars
            ' Picks the label for the exercise part. CInt(True) is -1, so bass gives 104 + 0 * 3 =
            ' 104 and soprano gives 104 + 1 * 3 = 107. These are the same words the two radio
            ' buttons show.
            .lblExercises.Text = fMessage.StringWord(104 + (1 + CInt(Score.IsBase(0))) * 3)
            .txtCopyright.Text = Score.Copyright
            .txtLicense.Text = Score.ID
            .lblFilePath.Text = Score.FilePath
        End With

        frmBase.EditNewToolStripButtons(True) '###[1.2.2]
        frmBase.lblMessage.Text = fMessage.StringWord(468)
        DirectCast(frmBase, frmBase).lblLicenseMes.Text = ""
        DirectCast(frmBase, frmBase).lblAddLicense.Visible = False
        ' IsLicense is set and the licence message cleared on every successful commit.
        IsLicense = True
        ' Voice selection follows the exercise part: bass gives (-1 + 1) * 3 + 1 = 1, and soprano
        ' gives (0 + 1) * 3 + 1 = 4.
        frmBase.Voice_Select((CInt(rbtExeBass.Checked) + 1) * 3 + 1)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Closes without touching Score, User or InitNew.txt.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds trvChord in three levels: category, group and chord leaves. Each leaf's Tag is the
    ''' chord number passed to cChord.Load. Which categories and groups exist depends on IsMinor,
    ''' the product name and the entry checks, so the node count differs between modes and products.
    ''' TreeViewNodesSet and the saved check lists match nodes by position only, so any change in
    ''' order or count here shifts the restored states.
    ''' </summary>
    Private Sub ChangeTreeView(ByVal IsMinor As Boolean)
        trvChord.Nodes.Clear()
        With trvChord.Nodes
            ' Nodes are added under string keys and reached again through Item(key). A parent key
            ' must exist before its children are added, because Item returns Nothing for an
            ' unknown key. That holds here because each nested block's condition implies the
            ' condition of the block that created its parent.
            .Add("std", fMessage.StringWord(114)) '標準和音
            .Item("std").Nodes.Add("b1", fMessage.StringWord(115))
            .Item("std").Nodes.Item("b1").Nodes.Add("1_1", fMessage.ChordName(1))
            .Item("std").Nodes.Item("b1").Nodes.Item("1_1").Tag = "1"
            .Item("std").Nodes.Item("b1").Nodes.Add("2_1", fMessage.ChordName(2))
            .Item("std").Nodes.Item("b1").Nodes.Item("2_1").Tag = "2"
            .Item("std").Nodes.Item("b1").Nodes.Add("4_1", fMessage.ChordName(3))
            .Item("std").Nodes.Item("b1").Nodes.Item("4_1").Tag = "3"
            .Item("std").Nodes.Item("b1").Nodes.Add("5_1", fMessage.ChordName(4))
            .Item("std").Nodes.Item("b1").Nodes.Item("5_1").Tag = "4"
            .Item("std").Nodes.Item("b1").Nodes.Add("6_1", fMessage.ChordName(5))
            .Item("std").Nodes.Item("b1").Nodes.Item("6_1").Tag = "5"

            .Item("std").Nodes.Add("b3", fMessage.StringWord(116))
            .Item("std").Nodes.Item("b3").Nodes.Add("1_3", fMessage.ChordName(11))
            .Item("std").Nodes.Item("b3").Nodes.Item("1_3").Tag = "11"
            .Item("std").Nodes.Item("b3").Nodes.Add("2_3", fMessage.ChordName(12))
            .Item("std").Nodes.Item("b3").Nodes.Item("2_3").Tag = "12"
            .Item("std").Nodes.Item("b3").Nodes.Add("4_3", fMessage.ChordName(13))
            .Item("std").Nodes.Item("b3").Nodes.Item("4_3").Tag = "13"
            .Item("std").Nodes.Item("b3").Nodes.Add("5_3", fMessage.ChordName(14))
            .Item("std").Nodes.Item("b3").Nodes.Item("5_3").Tag = "14"

            .Item("std").Nodes.Add("b5", fMessage.StringWord(117))
            .Item("std").Nodes.Item("b5").Nodes.Add("1_5", fMessage.ChordName(21))
            .Item("std").Nodes.Item("b5").Nodes.Item("1_5").Tag = "21"
            .Item("std").Nodes.Item("b5").Nodes.Add("4_5", fMessage.ChordName(22))
            .Item("std").Nodes.Item("b5").Nodes.Item("4_5").Tag = "22"
            .Item("std").Nodes.Item("b5").Nodes.Add("5_5", fMessage.ChordName(23))
            .Item("std").Nodes.Item("b5").Nodes.Item("5_5").Tag = "23"

            '7th
            .Add("79th", fMessage.StringWord(118))
            .Item("79th").Nodes.Add("7th5", fMessage.StringWord(123))
            .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_1", fMessage.ChordName(31))
            .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_1").Tag = "31"
            .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_3", fMessage.ChordName(32))
            .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_3").Tag = "32"
            .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_5", fMessage.ChordName(33))
            .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_5").Tag = "33"
            .Item("79th").Nodes.Item("7th5").Nodes.Add("7th5_7", fMessage.ChordName(34))
            .Item("79th").Nodes.Item("7th5").Nodes.Item("7th5_7").Tag = "34"
            .Item("79th").Nodes.Item("7th5").Nodes.Add("7th__3", fMessage.ChordName(35))
            .Item("79th").Nodes.Item("7th5").Nodes.Item("7th__3").Tag = "35"
            .Item("79th").Nodes.Item("7th5").Nodes.Add("7th__5", fMessage.ChordName(36))
            .Item("79th").Nodes.Item("7th5").Nodes.Item("7th__5").Tag = "36"

            ' The second and fourth 7th groups are added unless the product name equals the
            ' compared one and the entry check fails. The same test guards the secondary-chord
            ' category below.
            If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Or IsEntry("CEL2") Then '###[3.0.1]
                .Item("79th").Nodes.Add("7th2", fMessage.StringWord(124))
                .Item("79th").Nodes.Item("7th2").Nodes.Add("7th2_1", fMessage.ChordName(41))
                .Item("79th").Nodes.Item("7th2").Nodes.Item("7th2_1").Tag = "41"
                .Item("79th").Nodes.Item("7th2").Nodes.Add("7th2_3", fMessage.ChordName(42))
                .Item("79th").Nodes.Item("7th2").Nodes.Item("7th2_3").Tag = "42"
                .Item("79th").Nodes.Item("7th2").Nodes.Add("7th2_5", fMessage.ChordName(43))
                .Item("79th").Nodes.Item("7th2").Nodes.Item("7th2_5").Tag = "43"
                .Item("79th").Nodes.Item("7th2").Nodes.Add("7th2_7", fMessage.ChordName(44))
                .Item("79th").Nodes.Item("7th2").Nodes.Item("7th2_7").Tag = "44"

                .Item("79th").Nodes.Add("7th4", fMessage.StringWord(125))
                .Item("79th").Nodes.Item("7th4").Nodes.Add("7th4_1", fMessage.ChordName(51))
                .Item("79th").Nodes.Item("7th4").Nodes.Item("7th4_1").Tag = "51"
                .Item("79th").Nodes.Item("7th4").Nodes.Add("7th4_3", fMessage.ChordName(52))
                .Item("79th").Nodes.Item("7th4").Nodes.Item("7th4_3").Tag = "52"
                .Item("79th").Nodes.Item("7th4").Nodes.Add("7th4_5", fMessage.ChordName(53))
                .Item("79th").Nodes.Item("7th4").Nodes.Item("7th4_5").Tag = "53"
                .Item("79th").Nodes.Item("7th4").Nodes.Add("7th4_7", fMessage.ChordName(54))
                .Item("79th").Nodes.Item("7th4").Nodes.Item("7th4_7").Tag = "54"
            End If
            .Item("79th").Nodes.Add("9th", fMessage.StringWord(119))
            .Item("79th").Nodes.Item("9th").Nodes.Add("9th5_1", fMessage.ChordName(91))
            .Item("79th").Nodes.Item("9th").Nodes.Item("9th5_1").Tag = "91"
            .Item("79th").Nodes.Item("9th").Nodes.Add("9th__3", fMessage.ChordName(92))
            .Item("79th").Nodes.Item("9th").Nodes.Item("9th__3").Tag = "92"
            .Item("79th").Nodes.Item("9th").Nodes.Add("9th__5", fMessage.ChordName(93))
            .Item("79th").Nodes.Item("9th").Nodes.Item("9th__5").Tag = "93"
            .Item("79th").Nodes.Item("9th").Nodes.Add("9th__7", fMessage.ChordName(94))
            .Item("79th").Nodes.Item("9th").Nodes.Item("9th__7").Tag = "94"

            '5th
            If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Or IsEntry("CEL2") Then '###[3.0.1]
                .Add("dd", fMessage.StringWord(120)) '二次和音
                .Item("dd").Nodes.Add("5V", fMessage.StringWord(126)) '二次和音
                .Item("dd").Nodes.Item("5V").Nodes.Add("5V_1", fMessage.ChordName(101))
                .Item("dd").Nodes.Item("5V").Nodes.Item("5V_1").Tag = "101"
                .Item("dd").Nodes.Item("5V").Nodes.Add("5V_3", fMessage.ChordName(102))
                .Item("dd").Nodes.Item("5V").Nodes.Item("5V_3").Tag = "102"
                .Item("dd").Nodes.Item("5V").Nodes.Add("5V_5", fMessage.ChordName(103))
                .Item("dd").Nodes.Item("5V").Nodes.Item("5V_5").Tag = "103"

                .Item("dd").Nodes.Add("5V7", fMessage.StringWord(127))
                .Item("dd").Nodes.Item("5V7").Nodes.Add("5V7_1", fMessage.ChordName(111))
                .Item("dd").Nodes.Item("5V7").Nodes.Item("5V7_1").Tag = "111"
                .Item("dd").Nodes.Item("5V7").Nodes.Add("5V7_3", fMessage.ChordName(112))
                .Item("dd").Nodes.Item("5V7").Nodes.Item("5V7_3").Tag = "112"
                .Item("dd").Nodes.Item("5V7").Nodes.Add("5V7_5", fMessage.ChordName(113))
                .Item("dd").Nodes.Item("5V7").Nodes.Item("5V7_5").Tag = "113"
                .Item("dd").Nodes.Item("5V7").Nodes.Add("5V7_7", fMessage.ChordName(114))
                .Item("dd").Nodes.Item("5V7").Nodes.Item("5V7_7").Tag = "114"
                .Item("dd").Nodes.Item("5V7").Nodes.Add("5_7_5", fMessage.ChordName(115))
                .Item("dd").Nodes.Item("5V7").Nodes.Item("5_7_5").Tag = "115"

                .Item("dd").Nodes.Add("5V9", fMessage.StringWord(128))
                .Item("dd").Nodes.Item("5V9").Nodes.Add("5V9_1", fMessage.ChordName(121))
                .Item("dd").Nodes.Item("5V9").Nodes.Item("5V9_1").Tag = "121"
                .Item("dd").Nodes.Item("5V9").Nodes.Add("5_9_3", fMessage.ChordName(122))
                .Item("dd").Nodes.Item("5V9").Nodes.Item("5_9_3").Tag = "122"
                .Item("dd").Nodes.Item("5V9").Nodes.Add("5_9_5", fMessage.ChordName(123))
                .Item("dd").Nodes.Item("5V9").Nodes.Item("5_9_5").Tag = "123"
                .Item("dd").Nodes.Item("5V9").Nodes.Add("5_9_7", fMessage.ChordName(124))
                .Item("dd").Nodes.Item("5V9").Nodes.Item("5_9_7").Tag = "124"

                ' In minor, two more groups with tags 131 to 144 are added under the same
                ' category.
                If IsMinor Then
                    .Item("dd").Nodes.Add("5V7-", fMessage.StringWord(145))
                    .Item("dd").Nodes.Item("5V7-").Nodes.Add("5V7-_1", fMessage.ChordName(131))
                    .Item("dd").Nodes.Item("5V7-").Nodes.Item("5V7-_1").Tag = "131"
                    .Item("dd").Nodes.Item("5V7-").Nodes.Add("5V7-_3", fMessage.ChordName(132))
                    .Item("dd").Nodes.Item("5V7-").Nodes.Item("5V7-_3").Tag = "132"
                    .Item("dd").Nodes.Item("5V7-").Nodes.Add("5V7-_5", fMessage.ChordName(133))
                    .Item("dd").Nodes.Item("5V7-").Nodes.Item("5V7-_5").Tag = "133"
                    .Item("dd").Nodes.Item("5V7-").Nodes.Add("5V7-_7", fMessage.ChordName(134))
                    .Item("dd").Nodes.Item("5V7-").Nodes.Item("5V7-_7").Tag = "134"
                    .Item("dd").Nodes.Item("5V7-").Nodes.Add("5_7-_5", fMessage.ChordName(135))
                    .Item("dd").Nodes.Item("5V7-").Nodes.Item("5_7-_5").Tag = "135"

                    .Item("dd").Nodes.Add("5V9-", fMessage.StringWord(146))
                    .Item("dd").Nodes.Item("5V9-").Nodes.Add("5V9-_1", fMessage.ChordName(141))
                    .Item("dd").Nodes.Item("5V9-").Nodes.Item("5V9-_1").Tag = "141"
                    .Item("dd").Nodes.Item("5V9-").Nodes.Add("5_9-_3", fMessage.ChordName(142))
                    .Item("dd").Nodes.Item("5V9-").Nodes.Item("5_9-_3").Tag = "142"
                    .Item("dd").Nodes.Item("5V9-").Nodes.Add("5_9-_5", fMessage.ChordName(143))
                    .Item("dd").Nodes.Item("5V9-").Nodes.Item("5_9-_5").Tag = "143"
                    .Item("dd").Nodes.Item("5V9-").Nodes.Add("5_9-_7", fMessage.ChordName(144))
                    .Item("dd").Nodes.Item("5V9-").Nodes.Item("5_9-_7").Tag = "144"
                End If
            End If
            ' The derived category has different groups in minor and major. Both share tags 241 to
            ' 254 and 261 to 284. Minor adds 231 to 233 in its 4V group and 291 to 294 in its 6V
            ' group. Major adds the 2V group (201 to 224) and tag 302.
            If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Then
                If IsMinor Then
                    .Add("od", fMessage.StringWord(148))
                    .Item("od").Nodes.Add("4V", fMessage.StringWord(150)) 'Minor Based
                    .Item("od").Nodes.Item("4V").Nodes.Add("4V_1", fMessage.ChordName(231))
                    .Item("od").Nodes.Item("4V").Nodes.Item("4V_1").Tag = "231"
                    .Item("od").Nodes.Item("4V").Nodes.Add("4V_3", fMessage.ChordName(232))
                    .Item("od").Nodes.Item("4V").Nodes.Item("4V_3").Tag = "232"
                    .Item("od").Nodes.Item("4V").Nodes.Add("4V_5", fMessage.ChordName(233))
                    .Item("od").Nodes.Item("4V").Nodes.Item("4V_5").Tag = "233"
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_1", fMessage.ChordName(241))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_1").Tag = "241"
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_3", fMessage.ChordName(242))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_3").Tag = "242"
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_5", fMessage.ChordName(243))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_5").Tag = "243"
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_7", fMessage.ChordName(244))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_7").Tag = "244"
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4_5", fMessage.ChordName(245))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4_5").Tag = "245"
                    .Item("od").Nodes.Item("4V").Nodes.Add("9th4V_1", fMessage.ChordName(251))
                    .Item("od").Nodes.Item("4V").Nodes.Item("9th4V_1").Tag = "251"
                    .Item("od").Nodes.Item("4V").Nodes.Add("9th4_3", fMessage.ChordName(252))
                    .Item("od").Nodes.Item("4V").Nodes.Item("9th4_3").Tag = "252"
                    .Item("od").Nodes.Item("4V").Nodes.Add("9th4_5", fMessage.ChordName(253))
                    .Item("od").Nodes.Item("4V").Nodes.Item("9th4_5").Tag = "253"
                    .Item("od").Nodes.Item("4V").Nodes.Add("9th4_7", fMessage.ChordName(254))
                    .Item("od").Nodes.Item("4V").Nodes.Item("9th4_7").Tag = "254"

                    .Item("od").Nodes.Add("6V", fMessage.StringWord(151)) 'Minor Based
                    .Item("od").Nodes.Item("6V").Nodes.Add("6V_1", fMessage.ChordName(261))
                    .Item("od").Nodes.Item("6V").Nodes.Item("6V_1").Tag = "261"
                    .Item("od").Nodes.Item("6V").Nodes.Add("6V_3", fMessage.ChordName(262))
                    .Item("od").Nodes.Item("6V").Nodes.Item("6V_3").Tag = "262"
                    .Item("od").Nodes.Item("6V").Nodes.Add("6V_5", fMessage.ChordName(263))
                    .Item("od").Nodes.Item("6V").Nodes.Item("6V_5").Tag = "263"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_1", fMessage.ChordName(271))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_1").Tag = "271"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_3", fMessage.ChordName(272))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_3").Tag = "272"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_5", fMessage.ChordName(273))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_5").Tag = "273"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_7", fMessage.ChordName(274))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_7").Tag = "274"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6_5", fMessage.ChordName(275))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6_5").Tag = "275"
                    .Item("od").Nodes.Item("6V").Nodes.Add("9th6V_1", fMessage.ChordName(281))
                    .Item("od").Nodes.Item("6V").Nodes.Item("9th6V_1").Tag = "281"
                    .Item("od").Nodes.Item("6V").Nodes.Add("9th6_3", fMessage.ChordName(282))
                    .Item("od").Nodes.Item("6V").Nodes.Item("9th6_3").Tag = "282"
                    .Item("od").Nodes.Item("6V").Nodes.Add("9th6_5", fMessage.ChordName(283))
                    .Item("od").Nodes.Item("6V").Nodes.Item("9th6_5").Tag = "283"
                    .Item("od").Nodes.Item("6V").Nodes.Add("9th6_7", fMessage.ChordName(284))
                    .Item("od").Nodes.Item("6V").Nodes.Item("9th6_7").Tag = "284"
                    .Item("od").Nodes.Item("6V").Nodes.Add("m9th6V_1", fMessage.ChordName(291))
                    .Item("od").Nodes.Item("6V").Nodes.Item("m9th6V_1").Tag = "291"
                    .Item("od").Nodes.Item("6V").Nodes.Add("m9th6_3", fMessage.ChordName(292))
                    .Item("od").Nodes.Item("6V").Nodes.Item("m9th6_3").Tag = "292"
                    .Item("od").Nodes.Item("6V").Nodes.Add("m9th6_5", fMessage.ChordName(293))
                    .Item("od").Nodes.Item("6V").Nodes.Item("m9th6_5").Tag = "293"
                    .Item("od").Nodes.Item("6V").Nodes.Add("m9th6_7", fMessage.ChordName(294))
                    .Item("od").Nodes.Item("6V").Nodes.Item("m9th6_7").Tag = "294"

                    .Item("od").Nodes.Add("VI_3", fMessage.StringWord(154))
                    .Item("od").Nodes.Item("VI_3").Nodes.Add("VI_3", fMessage.ChordName(301))
                    .Item("od").Nodes.Item("VI_3").Nodes.Item("VI_3").Tag = "301"

                Else
                    .Add("od", fMessage.StringWord(147)) '派生和音
                    .Item("od").Nodes.Add("2V", fMessage.StringWord(149)) 'Major Based
                    .Item("od").Nodes.Item("2V").Nodes.Add("2V_1", fMessage.ChordName(201))
                    .Item("od").Nodes.Item("2V").Nodes.Item("2V_1").Tag = "201"
                    .Item("od").Nodes.Item("2V").Nodes.Add("2V_3", fMessage.ChordName(202))
                    .Item("od").Nodes.Item("2V").Nodes.Item("2V_3").Tag = "202"
                    .Item("od").Nodes.Item("2V").Nodes.Add("2V_5", fMessage.ChordName(203))
                    .Item("od").Nodes.Item("2V").Nodes.Item("2V_5").Tag = "203"
                    .Item("od").Nodes.Item("2V").Nodes.Add("7th2V_1", fMessage.ChordName(211))
                    .Item("od").Nodes.Item("2V").Nodes.Item("7th2V_1").Tag = "211"
                    .Item("od").Nodes.Item("2V").Nodes.Add("7th2V_3", fMessage.ChordName(212))
                    .Item("od").Nodes.Item("2V").Nodes.Item("7th2V_3").Tag = "212"
                    .Item("od").Nodes.Item("2V").Nodes.Add("7th2V_5", fMessage.ChordName(213))
                    .Item("od").Nodes.Item("2V").Nodes.Item("7th2V_5").Tag = "213"
                    .Item("od").Nodes.Item("2V").Nodes.Add("7th2V_7", fMessage.ChordName(214))
                    .Item("od").Nodes.Item("2V").Nodes.Item("7th2V_7").Tag = "214"
                    .Item("od").Nodes.Item("2V").Nodes.Add("7th2_5", fMessage.ChordName(215))
                    .Item("od").Nodes.Item("2V").Nodes.Item("7th2_5").Tag = "215"
                    .Item("od").Nodes.Item("2V").Nodes.Add("9th2V_1", fMessage.ChordName(221))
                    .Item("od").Nodes.Item("2V").Nodes.Item("9th2V_1").Tag = "221"
                    .Item("od").Nodes.Item("2V").Nodes.Add("9th2_3", fMessage.ChordName(222))
                    .Item("od").Nodes.Item("2V").Nodes.Item("9th2_3").Tag = "222"
                    .Item("od").Nodes.Item("2V").Nodes.Add("9th2_5", fMessage.ChordName(223))
                    .Item("od").Nodes.Item("2V").Nodes.Item("9th2_5").Tag = "223"
                    .Item("od").Nodes.Item("2V").Nodes.Add("9th2_7", fMessage.ChordName(224))
                    .Item("od").Nodes.Item("2V").Nodes.Item("9th2_7").Tag = "224"

                    .Item("od").Nodes.Add("4V", fMessage.StringWord(150)) 'Major Based
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_1", fMessage.ChordName(241))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_1").Tag = "241"
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_3", fMessage.ChordName(242))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_3").Tag = "242"
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_5", fMessage.ChordName(243))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_5").Tag = "243"
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4V_7", fMessage.ChordName(244))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4V_7").Tag = "244"
                    .Item("od").Nodes.Item("4V").Nodes.Add("7th4_5", fMessage.ChordName(245))
                    .Item("od").Nodes.Item("4V").Nodes.Item("7th4_5").Tag = "245"
                    .Item("od").Nodes.Item("4V").Nodes.Add("9th4V_1", fMessage.ChordName(251))
                    .Item("od").Nodes.Item("4V").Nodes.Item("9th4V_1").Tag = "251"
                    .Item("od").Nodes.Item("4V").Nodes.Add("9th4_3", fMessage.ChordName(252))
                    .Item("od").Nodes.Item("4V").Nodes.Item("9th4_3").Tag = "252"
                    .Item("od").Nodes.Item("4V").Nodes.Add("9th4_5", fMessage.ChordName(253))
                    .Item("od").Nodes.Item("4V").Nodes.Item("9th4_5").Tag = "253"
                    .Item("od").Nodes.Item("4V").Nodes.Add("9th4_7", fMessage.ChordName(254))
                    .Item("od").Nodes.Item("4V").Nodes.Item("9th4_7").Tag = "254"

                    .Item("od").Nodes.Add("6V", fMessage.StringWord(151)) 'Mixed-6V
                    .Item("od").Nodes.Item("6V").Nodes.Add("6V_1", fMessage.ChordName(261))
                    .Item("od").Nodes.Item("6V").Nodes.Item("6V_1").Tag = "261"
                    .Item("od").Nodes.Item("6V").Nodes.Add("6V_3", fMessage.ChordName(262))
                    .Item("od").Nodes.Item("6V").Nodes.Item("6V_3").Tag = "262"
                    .Item("od").Nodes.Item("6V").Nodes.Add("6V_5", fMessage.ChordName(263))
                    .Item("od").Nodes.Item("6V").Nodes.Item("6V_5").Tag = "263"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_1", fMessage.ChordName(271))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_1").Tag = "271"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_3", fMessage.ChordName(272))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_3").Tag = "272"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_5", fMessage.ChordName(273))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_5").Tag = "273"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6V_7", fMessage.ChordName(274))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6V_7").Tag = "274"
                    .Item("od").Nodes.Item("6V").Nodes.Add("7th6_5", fMessage.ChordName(275))
                    .Item("od").Nodes.Item("6V").Nodes.Item("7th6_5").Tag = "275"
                    .Item("od").Nodes.Item("6V").Nodes.Add("9th6V_1", fMessage.ChordName(281))
                    .Item("od").Nodes.Item("6V").Nodes.Item("9th6V_1").Tag = "281"
                    .Item("od").Nodes.Item("6V").Nodes.Add("9th6_3", fMessage.ChordName(282))
                    .Item("od").Nodes.Item("6V").Nodes.Item("9th6_3").Tag = "282"
                    .Item("od").Nodes.Item("6V").Nodes.Add("9th6_5", fMessage.ChordName(283))
                    .Item("od").Nodes.Item("6V").Nodes.Item("9th6_5").Tag = "283"
                    .Item("od").Nodes.Item("6V").Nodes.Add("9th6_7", fMessage.ChordName(284))
                    .Item("od").Nodes.Item("6V").Nodes.Item("9th6_7").Tag = "284"
                    .Item("od").Nodes.Add("VI_3", fMessage.StringWord(154))
                    .Item("od").Nodes.Item("VI_3").Nodes.Add("VI_3", fMessage.ChordName(301))
                    .Item("od").Nodes.Item("VI_3").Nodes.Item("VI_3").Tag = "301"
                    .Item("od").Nodes.Item("VI_3").Nodes.Add("mVI_3", fMessage.ChordName(302))
                    .Item("od").Nodes.Item("VI_3").Nodes.Item("mVI_3").Tag = "302"
                End If
            End If

            ' Category "m" exists only in major. The groups added to it under a product-only test
            ' use a narrower condition than the one that creates "m", so they always find it.
            If Not IsMinor Then
                '###Minor
                If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Or IsEntry("CEL2") Then '###[3.0.1]
                    .Add("m", fMessage.StringWord(121))
                    'm2-Based
                    .Item("m").Nodes.Add("m2", fMessage.StringWord(129))
                    .Item("m").Nodes.Item("m2").Nodes.Add("m2_1", fMessage.ChordName(501))
                    .Item("m").Nodes.Item("m2").Nodes.Item("m2_1").Tag = "501"
                    .Item("m").Nodes.Item("m2").Nodes.Add("m2_3", fMessage.ChordName(502))
                    .Item("m").Nodes.Item("m2").Nodes.Item("m2_3").Tag = "502"
                    .Item("m").Nodes.Add("m4", fMessage.StringWord(130))
                    '###[3.0.1]
                    .Item("m").Nodes.Item("m4").Nodes.Add("m4_1", fMessage.ChordName(511))
                    .Item("m").Nodes.Item("m4").Nodes.Item("m4_1").Tag = "511"
                    .Item("m").Nodes.Item("m4").Nodes.Add("m4_3", fMessage.ChordName(512))
                    .Item("m").Nodes.Item("m4").Nodes.Item("m4_3").Tag = "512"
                    .Item("m").Nodes.Item("m4").Nodes.Add("m4_5", fMessage.ChordName(513))
                    .Item("m").Nodes.Item("m4").Nodes.Item("m4_5").Tag = "513"
                    'm6-Based
                    '###[3.0.1]
                    .Item("m").Nodes.Add("m6", fMessage.StringWord(131))
                    .Item("m").Nodes.Item("m6").Nodes.Add("m6_1", fMessage.ChordName(521))
                    .Item("m").Nodes.Item("m6").Nodes.Item("m6_1").Tag = "521"
                    'm7thII-Based
                    .Item("m").Nodes.Add("m7th2", fMessage.StringWord(132))
                    .Item("m").Nodes.Item("m7th2").Nodes.Add("m7th2_1", fMessage.ChordName(531))
                    .Item("m").Nodes.Item("m7th2").Nodes.Item("m7th2_1").Tag = "531"
                    .Item("m").Nodes.Item("m7th2").Nodes.Add("m7th2_3", fMessage.ChordName(532))
                    .Item("m").Nodes.Item("m7th2").Nodes.Item("m7th2_3").Tag = "532"
                    .Item("m").Nodes.Item("m7th2").Nodes.Add("m7th2_5", fMessage.ChordName(533))
                    .Item("m").Nodes.Item("m7th2").Nodes.Item("m7th2_5").Tag = "533"
                    .Item("m").Nodes.Item("m7th2").Nodes.Add("m7th2_7", fMessage.ChordName(534))
                    .Item("m").Nodes.Item("m7th2").Nodes.Item("m7th2_7").Tag = "534"
                    'm7th4-Based
                    .Item("m").Nodes.Add("m7th4", fMessage.StringWord(133))
                    .Item("m").Nodes.Item("m7th4").Nodes.Add("m7th4_1", fMessage.ChordName(541))
                    .Item("m").Nodes.Item("m7th4").Nodes.Item("m7th4_1").Tag = "541"
                    .Item("m").Nodes.Item("m7th4").Nodes.Add("m7th4_3", fMessage.ChordName(542))
                    .Item("m").Nodes.Item("m7th4").Nodes.Item("m7th4_3").Tag = "542"
                    .Item("m").Nodes.Item("m7th4").Nodes.Add("m7th4_5", fMessage.ChordName(543))
                    .Item("m").Nodes.Item("m7th4").Nodes.Item("m7th4_5").Tag = "543"
                    .Item("m").Nodes.Item("m7th4").Nodes.Add("m7th4_7", fMessage.ChordName(544))
                    .Item("m").Nodes.Item("m7th4").Nodes.Item("m7th4_7").Tag = "544"
                    .Item("m").Nodes.Add("m9th", fMessage.StringWord(134))
                    .Item("m").Nodes.Item("m9th").Nodes.Add("m9th_1", fMessage.ChordName(551))
                    .Item("m").Nodes.Item("m9th").Nodes.Item("m9th_1").Tag = "551"
                    .Item("m").Nodes.Item("m9th").Nodes.Add("m9th_3", fMessage.ChordName(552))
                    .Item("m").Nodes.Item("m9th").Nodes.Item("m9th_3").Tag = "552"
                    .Item("m").Nodes.Item("m9th").Nodes.Add("m9th_5", fMessage.ChordName(553))
                    .Item("m").Nodes.Item("m9th").Nodes.Item("m9th_5").Tag = "553"
                    .Item("m").Nodes.Item("m9th").Nodes.Add("m9th_7", fMessage.ChordName(554))
                    .Item("m").Nodes.Item("m9th").Nodes.Item("m9th_7").Tag = "554"
                    .Item("m").Nodes.Add("m9th5", fMessage.StringWord(135))
                    .Item("m").Nodes.Item("m9th5").Nodes.Add("m9th5_1", fMessage.ChordName(561))
                    .Item("m").Nodes.Item("m9th5").Nodes.Item("m9th5_1").Tag = "561"
                    .Item("m").Nodes.Item("m9th5").Nodes.Add("m9th5_3", fMessage.ChordName(562))
                    .Item("m").Nodes.Item("m9th5").Nodes.Item("m9th5_3").Tag = "562"
                    .Item("m").Nodes.Item("m9th5").Nodes.Add("m9th5_5", fMessage.ChordName(563))
                    .Item("m").Nodes.Item("m9th5").Nodes.Item("m9th5_5").Tag = "563"
                    .Item("m").Nodes.Item("m9th5").Nodes.Add("m9th5_7", fMessage.ChordName(564))
                    .Item("m").Nodes.Item("m9th5").Nodes.Item("m9th5_7").Tag = "564"
                    .Item("m").Nodes.Add("m7th5-", fMessage.StringWord(140))
                    .Item("m").Nodes.Item("m7th5-").Nodes.Add("m7th5-_1", fMessage.ChordName(571))
                    .Item("m").Nodes.Item("m7th5-").Nodes.Item("m7th5-_1").Tag = "571"
                    .Item("m").Nodes.Item("m7th5-").Nodes.Add("m7th5-_3", fMessage.ChordName(572))
                    .Item("m").Nodes.Item("m7th5-").Nodes.Item("m7th5-_3").Tag = "572"
                    .Item("m").Nodes.Item("m7th5-").Nodes.Add("m7th5-_5", fMessage.ChordName(573))
                    .Item("m").Nodes.Item("m7th5-").Nodes.Item("m7th5-_5").Tag = "573"
                    .Item("m").Nodes.Item("m7th5-").Nodes.Add("m7th5-_7", fMessage.ChordName(574))
                    .Item("m").Nodes.Item("m7th5-").Nodes.Item("m7th5-_7").Tag = "574"
                    .Item("m").Nodes.Item("m7th5-").Nodes.Add("m7th5_-_5", fMessage.ChordName(575))
                    .Item("m").Nodes.Item("m7th5-").Nodes.Item("m7th5_-_5").Tag = "575"
                    .Item("m").Nodes.Add("m9th5-", fMessage.StringWord(136))
                    .Item("m").Nodes.Item("m9th5-").Nodes.Add("m9th5-_3", fMessage.ChordName(581))
                    .Item("m").Nodes.Item("m9th5-").Nodes.Item("m9th5-_3").Tag = "581"
                    .Item("m").Nodes.Item("m9th5-").Nodes.Add("m9th5-_5", fMessage.ChordName(582))
                    .Item("m").Nodes.Item("m9th5-").Nodes.Item("m9th5-_5").Tag = "582"
                    .Item("m").Nodes.Item("m9th5-").Nodes.Add("m9th5-_7", fMessage.ChordName(583))
                    .Item("m").Nodes.Item("m9th5-").Nodes.Item("m9th5-_7").Tag = "583"
                End If
                If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Then
                    .Item("m").Nodes.Add("m4V", fMessage.StringWord(152)) 'Minor Based
                    .Item("m").Nodes.Item("m4V").Nodes.Add("m9th4V_1", fMessage.ChordName(601))
                    .Item("m").Nodes.Item("m4V").Nodes.Item("m9th4V_1").Tag = "601"
                    .Item("m").Nodes.Item("m4V").Nodes.Add("m9th4V_3", fMessage.ChordName(602))
                    .Item("m").Nodes.Item("m4V").Nodes.Item("m9th4V_3").Tag = "602"
                    .Item("m").Nodes.Item("m4V").Nodes.Add("m9th4V_5", fMessage.ChordName(603))
                    .Item("m").Nodes.Item("m4V").Nodes.Item("m9th4V_5").Tag = "603"
                    .Item("m").Nodes.Item("m4V").Nodes.Add("m9th4V_7", fMessage.ChordName(604))
                    .Item("m").Nodes.Item("m4V").Nodes.Item("m9th4V_7").Tag = "604"

                    .Item("m").Nodes.Add("m6V", fMessage.StringWord(153)) 'Mixed-6V
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m6V_1", fMessage.ChordName(611))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m6V_1").Tag = "611"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m6V_3", fMessage.ChordName(612))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m6V_3").Tag = "612"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m6V_5", fMessage.ChordName(613))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m6V_5").Tag = "613"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m7th6V_1", fMessage.ChordName(621))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m7th6V_1").Tag = "621"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m7th6V_3", fMessage.ChordName(622))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m7th6V_3").Tag = "622"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m7th6V_5", fMessage.ChordName(623))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m7th6V_5").Tag = "623"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m7th6V_7", fMessage.ChordName(624))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m7th6V_7").Tag = "624"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m7th6_5", fMessage.ChordName(625))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m7th6_5").Tag = "625"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m9th6V_1", fMessage.ChordName(631))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m9th6V_1").Tag = "631"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m9th6V_3", fMessage.ChordName(632))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m9th6V_3").Tag = "632"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m9th6V_5", fMessage.ChordName(633))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m9th6V_5").Tag = "633"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("m9th6V_7", fMessage.ChordName(634))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("m9th6V_7").Tag = "634"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("mm9th6V_1", fMessage.ChordName(641))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("mm9th6V_1").Tag = "641"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("mm9th6V_3", fMessage.ChordName(642))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("mm9th6V_3").Tag = "642"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("mm9th6V_5", fMessage.ChordName(643))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("mm9th6V_5").Tag = "643"
                    .Item("m").Nodes.Item("m6V").Nodes.Add("mm9th6V_7", fMessage.ChordName(644))
                    .Item("m").Nodes.Item("m6V").Nodes.Item("mm9th6V_7").Tag = "644"
                End If
                '###[3.0.1]
                If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Or IsEntry("CEL2") Then
                    .Item("m").Nodes.Add("m-II", fMessage.StringWord(137))
                    .Item("m").Nodes.Item("m-II").Nodes.Add("m-2_1", fMessage.ChordName(651))
                    .Item("m").Nodes.Item("m-II").Nodes.Item("m-2_1").Tag = "651"
                    .Item("m").Nodes.Item("m-II").Nodes.Add("m-2_3", fMessage.ChordName(652))
                    .Item("m").Nodes.Item("m-II").Nodes.Item("m-2_3").Tag = "652"
                    .Item("m").Nodes.Add("mIV_", fMessage.StringWord(138))
                    .Item("m").Nodes.Item("mIV_").Nodes.Add("m46_1", fMessage.ChordName(661))
                    .Item("m").Nodes.Item("mIV_").Nodes.Item("m46_1").Tag = "661"
                    .Item("m").Nodes.Item("mIV_").Nodes.Add("m446_1", fMessage.ChordName(662))
                    .Item("m").Nodes.Item("mIV_").Nodes.Item("m446_1").Tag = "662"
                End If
            End If

            ' The "others" category is created under the same test that guards its groups below.
            ' The later product-only blocks are narrower, so they always find it.
            If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Or IsEntry("CEL2") Then .Add("others", fMessage.StringWord(122))
            If IsMinor Then
                If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Or IsEntry("CEL2") Then '###[3.0.1]
                    .Item("others").Nodes.Add("-II", fMessage.StringWord(141))
                    .Item("others").Nodes.Item("-II").Nodes.Add("-2", fMessage.ChordName(311))
                    .Item("others").Nodes.Item("-II").Nodes.Item("-2").Tag = "311"
                    .Item("others").Nodes.Item("-II").Nodes.Add("-2_3", fMessage.ChordName(312))
                    .Item("others").Nodes.Item("-II").Nodes.Item("-2_3").Tag = "312"
                    .Item("others").Nodes.Add("+IV7", fMessage.StringWord(144))
                    .Item("others").Nodes.Item("+IV7").Nodes.Add("7th+4_1", fMessage.ChordName(321))
                    .Item("others").Nodes.Item("+IV7").Nodes.Item("7th+4_1").Tag = "321"
                    .Item("others").Nodes.Item("+IV7").Nodes.Add("7th+4_3", fMessage.ChordName(322))
                    .Item("others").Nodes.Item("+IV7").Nodes.Item("7th+4_3").Tag = "322"
                    .Item("others").Nodes.Item("+IV7").Nodes.Add("7th+4_5", fMessage.ChordName(323))
                    .Item("others").Nodes.Item("+IV7").Nodes.Item("7th+4_5").Tag = "323"
                    .Item("others").Nodes.Item("+IV7").Nodes.Add("7th+4_7", fMessage.ChordName(324))
                    .Item("others").Nodes.Item("+IV7").Nodes.Item("7th+4_7").Tag = "324"
                End If
                If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Then
                    .Item("others").Nodes.Add("+I+IV", fMessage.StringWord(142))
                    .Item("others").Nodes.Item("+I+IV").Nodes.Add("+1", fMessage.ChordName(351))
                    .Item("others").Nodes.Item("+I+IV").Nodes.Item("+1").Tag = "351"
                    .Item("others").Nodes.Item("+I+IV").Nodes.Add("+4", fMessage.ChordName(352))
                    .Item("others").Nodes.Item("+I+IV").Nodes.Item("+4").Tag = "352"
                End If
            End If
            If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Or IsEntry("CEL2") Then
                .Item("others").Nodes.Add("IV+6", fMessage.StringWord(143))
                .Item("others").Nodes.Item("IV+6").Nodes.Add("4+6", fMessage.ChordName(331))
                .Item("others").Nodes.Item("IV+6").Nodes.Item("4+6").Tag = "331"
                .Item("others").Nodes.Item("IV+6").Nodes.Add("4+64", fMessage.ChordName(332))
                .Item("others").Nodes.Item("IV+6").Nodes.Item("4+64").Tag = "332"
            End If
            ' Tag 341 joins the IV+6 group created just above, so that group has two or three
            ' leaves depending on the product.
            If My.Application.Info.ProductName <> "DeskTopHarmonyCE Light" Then
                .Item("others").Nodes.Item("IV+6").Nodes.Add("7th_I", fMessage.ChordName(341))
                .Item("others").Nodes.Item("IV+6").Nodes.Item("7th_I").Tag = "341"
                .Item("others").Nodes.Add("I7", fMessage.StringWord(155))
                .Item("others").Nodes.Item("I7").Nodes.Add("7th1_1", fMessage.ChordName(361))
                .Item("others").Nodes.Item("I7").Nodes.Item("7th1_1").Tag = "361"
                .Item("others").Nodes.Item("I7").Nodes.Add("7th1_3", fMessage.ChordName(362))
                .Item("others").Nodes.Item("I7").Nodes.Item("7th1_3").Tag = "362"
                .Item("others").Nodes.Item("I7").Nodes.Add("7th1_5", fMessage.ChordName(363))
                .Item("others").Nodes.Item("I7").Nodes.Item("7th1_5").Tag = "363"
                .Item("others").Nodes.Item("I7").Nodes.Add("7th1_7", fMessage.ChordName(364))
                .Item("others").Nodes.Item("I7").Nodes.Item("7th1_7").Tag = "364"
                '###[3.0.1]
                .Item("others").Nodes.Add("III", fMessage.StringWord(156))
                .Item("others").Nodes.Item("III").Nodes.Add("3_1", fMessage.ChordName(371))
                .Item("others").Nodes.Item("III").Nodes.Item("3_1").Tag = "371"
                .Item("others").Nodes.Item("III").Nodes.Add("7th3_1", fMessage.ChordName(372))
                .Item("others").Nodes.Item("III").Nodes.Item("7th3_1").Tag = "372"
                .Item("others").Nodes.Item("III").Nodes.Add("7th3_3", fMessage.ChordName(373))
                .Item("others").Nodes.Item("III").Nodes.Item("7th3_3").Tag = "373"
                .Item("others").Nodes.Item("III").Nodes.Add("7th3_5", fMessage.ChordName(374))
                .Item("others").Nodes.Item("III").Nodes.Item("7th3_5").Tag = "374"
                .Item("others").Nodes.Item("III").Nodes.Add("7th3_7", fMessage.ChordName(375))
                .Item("others").Nodes.Item("III").Nodes.Item("7th3_7").Tag = "375"

                .Item("others").Nodes.Add("VI7", fMessage.StringWord(157))
                .Item("others").Nodes.Item("VI7").Nodes.Add("7th6_1", fMessage.ChordName(381))
                .Item("others").Nodes.Item("VI7").Nodes.Item("7th6_1").Tag = "381"
                .Item("others").Nodes.Item("VI7").Nodes.Add("7th6_3", fMessage.ChordName(382))
                .Item("others").Nodes.Item("VI7").Nodes.Item("7th6_3").Tag = "382"
                .Item("others").Nodes.Item("VI7").Nodes.Add("7th6_5", fMessage.ChordName(383))
                .Item("others").Nodes.Item("VI7").Nodes.Item("7th6_5").Tag = "383"
                .Item("others").Nodes.Item("VI7").Nodes.Add("7th6_7", fMessage.ChordName(384))
                .Item("others").Nodes.Item("VI7").Nodes.Item("7th6_7").Tag = "384"

                .Item("others").Nodes.Add("VII", fMessage.StringWord(158))
                .Item("others").Nodes.Item("VII").Nodes.Add("7_1", fMessage.ChordName(391))
                .Item("others").Nodes.Item("VII").Nodes.Item("7_1").Tag = "391"
                .Item("others").Nodes.Item("VII").Nodes.Add("7th7_1", fMessage.ChordName(392))
                .Item("others").Nodes.Item("VII").Nodes.Item("7th7_1").Tag = "392"
                .Item("others").Nodes.Item("VII").Nodes.Add("7th7_3", fMessage.ChordName(393))
                .Item("others").Nodes.Item("VII").Nodes.Item("7th7_3").Tag = "393"
                .Item("others").Nodes.Item("VII").Nodes.Add("7th7_5", fMessage.ChordName(394))
                .Item("others").Nodes.Item("VII").Nodes.Item("7th7_5").Tag = "394"
                .Item("others").Nodes.Item("VII").Nodes.Add("7th7_7", fMessage.ChordName(395))
                .Item("others").Nodes.Item("VII").Nodes.Item("7th7_7").Tag = "395"

            End If
        End With
    End Sub
    ''' <summary>
    ''' Centres the form on the primary screen's working area and creates both check slots before
    ''' any radio change can call NodesSetCollection. It localises the captions, then fills the
    ''' controls: from Score in edit mode, otherwise from InitNew.txt or built-in defaults. The
    ''' limits tied to the hidden advanced button are applied last, so they override whatever was
    ''' loaded.
    ''' </summary>
    Private Sub dlgNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = Screen.PrimaryScreen.WorkingArea.Width \ 2 - Me.Width \ 2
        Me.Top = Screen.PrimaryScreen.WorkingArea.Height \ 2 - Me.Height \ 2
        colTreeViewCheck(0) = New Collection '和音の選択状態
        colTreeViewCheck(1) = New Collection
        If User.Language = enumLanguage.English Then Cancel_Button.Text = "Cancel"

        With fMessage
            grpTitle.Text = .StringDisplay(67)
            grpBars.Text = .StringWord(9)
            grpTimeSignature.Text = .StringWord(10)
            grpResolution.Text = .StringWord(11)
            grpTonality.Text = .StringWord(12)
            grpExercises.Text = .StringWord(13)
            grpChord.Text = .StringWord(16)
            grpOthers.Text = .StringDisplay(74)
            grpID.Text = .StringDisplay(29)
            grpProduct.Text = .StringDisplay(30)
            lblChordAssistant.Text = .StringWord(14)
            lblCorrection.Text = .StringWord(15)
            chkExercises.Text = .StringWord(13)
            chkChangeKey.Text = .StringDisplay(27)
            chkNotHarmony.Text = .StringDisplay(28)
            chkInterval.Text = .StringDisplay(31)
            rbtMajor.Text = .StringWord(17)
            rbtMinor.Text = .StringWord(18)
            rbtExeBass.Text = .StringWord(104)
            rbtExeSop.Text = .StringWord(107)
            If Application.ProductName = "DeskTopHarmony2" Then
                grpCopyright.Text = .StringDisplay(66)
            Else
                grpCopyright.Text = .StringDisplay(65)
            End If
            If Me.Tag = "New" Then
                Me.Text = .StringWord(56)
            Else
                Me.Text = .StringWord(52)
            End If
        End With

        btnHide.Visible = fIndicator.btnMore.Visible
        ' At 600 the form hides grpProduct; btnHide_Click grows it to 730 to show the group.
        ' Both are heights at the designer's scale (AutoScaleDimensions 6 x 12): they follow the
        ' scale that the controls were given for the font here.
        Me.Height = 600 * CurrentAutoScaleDimensions.Height / 12

        ' Title source: with the old-file panel shown, or in edit mode, it is the current score
        ' title. Otherwise it is the stored prefix plus the stored number plus one, so prefix
        ' "Etude" with 12 gives "Etude13". With no prefix and a resulting number of 1, "DTH File
        ' 1" is proposed.
        If pnlOldFile.Visible Then '起動時はこっちのルートに入る
            txtTitle.Text = Score.Title
        ElseIf Me.Tag = "Edit" Then '編集時
            txtTitle.Text = Score.Title
            txtCopyright.Text = Score.Copyright
        Else
            User.FileNumberDefault += 1
            If User.FileNameBefore = "" And User.FileNumberDefault = 1 Then
                txtTitle.Text = "DTH File " & User.FileNumberDefault
            Else
                txtTitle.Text = User.FileNameBefore & CStr(User.FileNumberDefault)
            End If
            If User.Copyright <> "" Then
                txtCopyright.Text = User.Copyright
            End If

        End If
        ' Edit mode fills every control from Score and ScorePlus. Setting the major/minor radio
        ' here rebuilds the tree for that mode through rbtMajor_CheckedChanged before the chord
        ' checks are applied.
        If Me.Tag = "Edit" Then
            nudBars.Value = Score.Bars
            nudTimeUpper.Value = Score.TimeSignature_Upper
            For shtCombo As Integer = 0 To cmbTimeLower.Items.Count - 1
                If cmbTimeLower.Items(shtCombo) = Score.TimeSignature_Lower Then
                    cmbTimeLower.SelectedIndex = shtCombo
                    Exit For
                End If
            Next
            If Score.IsMinor(0) Then
                rbtMinor.Checked = True
            Else
                rbtMajor.Checked = True
            End If
            nudResolution.Value = Score.Resolution
            ' Inverse of the Tonality formula in OK_Button_Click: minor with Tonality 0 gives 7 -
            ' 1 - 0 = 6, and major with Tonality -1 gives 8.
            cmbTonality.SelectedIndex = 7 + CInt(Score.IsMinor(0)) - Score.Tonality(0)

            chkExercises.Checked = Score.IsExercises '###[1.2.2]
            If Score.IsBase(0) Then
                rbtExeBass.Checked = True
            Else
                rbtExeSop.Checked = True
            End If
            nudChordAssistant.Value = Score.ChordAssistant
            nudCorrection.Value = Score.CorrectionLevel
            txtCopyright.Text = Score.Copyright
            ' The "User_" prefix added on commit is stripped, so the box shows only what was typed
            ' and OK can add the prefix back.
            If Score.ID.StartsWith("User_", StringComparison.Ordinal) Then
                txtID.Text = Score.ID.Substring(5)
            Else
                txtID.Text = Score.ID
            End If
            txtURL.Text = Score.CommentURL
            txtAdvice.Text = Score.Advice
            chkSample.Checked = Score.IsSample
            chkChangeKey.Checked = ScorePlus.ChangeKey
            chkNotHarmony.Checked = ScorePlus.NotHarmony
            chkInterval.Checked = ScorePlus.OverInterval

            ''和音
            Dim bolNodeCheck As Boolean
            Dim shtGroupCount As Short
            Dim shtCheckCount As Short
            With trvChord
                ' Marks leaves whose tag matches a loaded chord. Loaded minor chords carry 1000
                ' extra and CInt(True) is -1, so Index - 1000 gives the tag back: 1031 matches tag
                ' 31. bolNodeCheckAuto stays True throughout, so checking a group does not force
                ' all of its leaves on.
                bolNodeCheckAuto = True
                For i1 As Integer = 0 To .Nodes.Count - 1
                    For i2 As Integer = 0 To .Nodes(i1).Nodes.Count - 1
                        For i3 As Integer = 0 To .Nodes(i1).Nodes(i2).Nodes.Count - 1
                            For i4 As Integer = 1 To colChords.Count
                                Dim objChord As Chord = colChords.Item(i4)
                                If .Nodes(i1).Nodes(i2).Nodes(i3).Tag = objChord.Index + CInt(Score.IsMinor(0)) * 1000 Then
                                    .Nodes(i1).Nodes(i2).Nodes(i3).Checked = True
                                    shtCheckCount += 1
                                    Exit For
                                End If
                            Next
                        Next
                        ' A group with any checked leaf is checked. If only some leaves are
                        ' checked, the group is expanded and its root is marked for expansion. A
                        ' fully checked group counts toward its root instead.
                        If shtCheckCount > 0 Then
                            .Nodes(i1).Nodes(i2).Checked = True
                            If .Nodes(i1).Nodes(i2).Nodes.Count > shtCheckCount Then
                                .Nodes(i1).Nodes(i2).Expand()
                                bolNodeCheck = True
                            Else
                                shtGroupCount += 1
                            End If
                            shtCheckCount = 0
                        End If
                    Next
                    ' A root is checked if any of its groups was fully or partly checked. It is
                    ' expanded unless every group was fully checked.
                    If shtGroupCount > 0 Or bolNodeCheck Then
                        .Nodes(i1).Checked = True
                        If .Nodes(i1).Nodes.Count > shtGroupCount Or bolNodeCheck Then .Nodes(i1).Expand()
                        shtGroupCount = 0
                        bolNodeCheck = False
                    End If
                Next
            End With

            bolNodeCheckAuto = False
            ' In edit mode the bar count can still change, but resolution, time signature and key
            ' are locked.
            grpResolution.Enabled = False
            grpTimeSignature.Enabled = False
            grpTonality.Enabled = False

        Else

            colTreeViewCheck(0).Clear()
            colTreeViewCheck(1).Clear()

            Dim StreamR As System.IO.StreamReader
            Dim InitFile As String
            InitFile = Application.UserAppDataPath & "\" & "InitNew.txt"
            Dim bolIsMinor As Boolean

            ' Reads InitNew.txt in the exact order OK_Button_Click writes it. Setting the radio
            ' button rebuilds the tree for the saved mode before the check lists are read, so
            ' TreeViewNodesSet at the end replays onto the matching tree.
            If My.Computer.FileSystem.FileExists(InitFile) Then '###本条件の追加必須[3.0.1]
                StreamR = New System.IO.StreamReader(InitFile, System.Text.Encoding.Default)
                Dim shtCollectionCount As Short
                Dim i As Integer
                With StreamR
                    Try

                        ' CDec, CInt and CBool accept the text that WriteLine produced, such as
                        ' "True" for a checkbox. A missing or malformed line throws, the Catch
                        ' reports it, and the controls read up to that point keep their values.
                        nudBars.Value = CDec(.ReadLine)
                        nudTimeUpper.Value = CDec(.ReadLine)
                        cmbTimeLower.SelectedIndex = CInt(.ReadLine)
                        nudResolution.Value = CDec(.ReadLine)
                        bolIsMinor = CBool(.ReadLine)
                        If bolIsMinor Then rbtMinor.Checked = True Else rbtMajor.Checked = True
                        cmbTonality.SelectedIndex = CInt(.ReadLine)

                        chkExercises.Checked = CBool(.ReadLine) '###[1.2.2]
                        If CBool(.ReadLine) Then
                            rbtExeBass.Checked = True
                        Else
                            rbtExeSop.Checked = True
                        End If
                        nudChordAssistant.Value = CDec(.ReadLine)
                        nudCorrection.Value = CDec(.ReadLine)
                        txtCopyright.Text = .ReadLine
                        txtID.Text = .ReadLine
                        txtURL.Text = .ReadLine
                        txtAdvice.Text = .ReadLine
                        chkSample.Checked = CBool(.ReadLine)
                        chkChangeKey.Checked = CBool(.ReadLine)
                        chkNotHarmony.Checked = CBool(.ReadLine)
                        chkInterval.Checked = CBool(.ReadLine)

                        ''和音
                        shtCollectionCount = CShort(.ReadLine)

                        For i = 1 To shtCollectionCount
                            colTreeViewCheck(0).Add(.ReadLine)
                        Next
                        shtCollectionCount = CShort(.ReadLine)
                        For i = 1 To shtCollectionCount
                            colTreeViewCheck(1).Add(.ReadLine)
                        Next
                        ' The slot index is CInt(minor) + 1, so the major list (slot 1) or the
                        ' minor list (slot 0) is replayed onto the tree just built.
                        TreeViewNodesSet(CInt(bolIsMinor) + 1)

                    Catch ex As Exception
                        MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        .Close()
                    End Try
                End With
            Else
                ' With no saved file the defaults are major, bass part, 4 beats and time-lower
                ' index 1, with the exercise and chord controls greyed out.
                nudChordAssistant.Value = User.ChordAssist
                nudCorrection.Value = User.CorrectLevel
                ''・新規音計算のルールの変更
                rbtMajor.Checked = True
                rbtExeBass.Checked = True
                nudTimeUpper.Value = 4
                cmbTimeLower.SelectedIndex = 1

                rbtExeBass.Enabled = False
                rbtExeSop.Enabled = False
                nudChordAssistant.Enabled = False
                nudCorrection.Enabled = False
                lblChordAssistant.ForeColor = Color.Gray
                lblCorrection.ForeColor = Color.Gray
                grpChord.Enabled = False
            End If

            ' Exercises is forced on for every new score. CheckedChanged fires only if the box was
            ' unchecked, and in that case chkExercises_CheckedChanged re-enables the controls
            ' greyed out above.
            chkExercises.Checked = True
        End If

        chkExercises.Enabled = False '一問一答の非該当
        ' Without the advanced button, resolution and the three option boxes are hidden. OK still
        ' reads and saves their values.
        If Not fIndicator.btnMore.Visible Then
            grpResolution.Visible = False
            chkInterval.Visible = False
            chkNotHarmony.Visible = False
            chkChangeKey.Visible = False
        End If
        If My.Application.Info.ProductName = "DeskTopHarmonyCE Light" Then grpID.Visible = False

        ' When neither the entry check nor the advanced button allows more, the score is forced
        ' into a small fixed form. Bars are capped at 4 (8 or 0 current bars become 4, 3 stays 3).
        ' Beats are 2, time-lower index 0, key C major at index 7, and the assistant and
        ' correction levels are fixed, with those controls locked.
        If Not IsEntry("CEL1") And Not fIndicator.btnMore.Visible Then
            If Score.Bars > 4 Or Score.Bars = 0 Then
                nudBars.Value = 4
            ElseIf Score.Bars > 0 Then
                nudBars.Value = Score.Bars
            End If
            nudChordAssistant.Value = 3
            nudCorrection.Value = 2
            nudTimeUpper.Value = 2
            nudTimeUpper.Enabled = False
            nudBars.Maximum = 4
            cmbTimeLower.SelectedIndex = 0
            cmbTimeLower.Enabled = False
            rbtMajor.Checked = True
            rbtMajor.Enabled = False
            rbtMinor.Enabled = False
            cmbTonality.SelectedIndex = 7
            cmbTonality.Enabled = False
        End If
    End Sub
    Private Sub nudTimeUpper_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudTimeUpper.ValueChanged
        If cmbTimeLower.Text <> "" Then
            Dim shtResolutionValue As Short = Convert.ToInt16(nudResolution.Value)
            ' Limits resolution to what fits the meter: 36 \ beats, capped at 16 \ the lower
            ' number. 4 beats over 4 gives min(9, 4) = 4, and 6 over 8 gives min(6, 2) = 2. A
            ' current value above 1 is kept if it still fits, otherwise the value resets to 1.
            Dim shtNudResolution As Short = 36 \ nudTimeUpper.Value
            If shtNudResolution > 16 \ CShort(cmbTimeLower.Text) Then
                shtNudResolution = 16 \ CShort(cmbTimeLower.Text)
            End If
            nudResolution.Maximum = shtNudResolution
            If shtResolutionValue > 1 And shtResolutionValue <= shtNudResolution Then
                nudResolution.Value = shtResolutionValue
            Else
                nudResolution.Value = 1
            End If
        End If
        ' The bar maximum shrinks as beats grow: up to 4 beats allows 32 bars, 5 or 6 beats allow
        ' 28, and 7 or more allow 16.
        Select Case sender.value
            Case Is < 5
                nudBars.Maximum = 32
            Case Is < 7
                nudBars.Maximum = 28
            Case Is > 6
                nudBars.Maximum = 16
        End Select
    End Sub
    ''' <summary>
    ''' Both radio buttons share this handler, so it also runs for the one being unchecked; only the
    ''' newly checked button acts. Before rebuilding, the outgoing tree's state goes into the other
    ''' mode's slot, so checking major stores slot 0 from the minor tree. Then the key list, the
    ''' default key and the tree are replaced, and the new mode's slot is replayed.
    ''' </summary>
    Private Sub rbtMajor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtMajor.CheckedChanged, rbtMinor.CheckedChanged
        Dim rbt As RadioButton = sender
        If rbt.Tag = 1 And rbt.Checked Then
            NodesSetCollection(0)
            With cmbTonality.Items
                .Clear()
                ' Entries run from most sharps to most flats, each with German and English names,
                ' so the index matches the Tonality formula: index 7 (C) gives 0.
                .Add("Cis,C#")
                .Add("Fis,F#")
                .Add("H,B")
                .Add("E,E")
                .Add("A,A")
                .Add("D,D")
                .Add("G,G")
                .Add("C,C")
                .Add("F,F")
                .Add("B,Bb")
                .Add("Es,Eb")
                .Add("As,Ab")
                .Add("Des,Db")
                .Add("Ges,Gb")
            End With
            cmbTonality.SelectedIndex = 7
            ChangeTreeView(False)
            TreeViewNodesSet(1)
        ElseIf rbt.Tag = 0 And rbt.Checked Then
            NodesSetCollection(1)
            With cmbTonality.Items
                .Clear()
                .Add("dis,D#m")
                .Add("gis,G#m")
                .Add("cis,C#m")
                .Add("fis,F#m")
                .Add("h,Bm")
                .Add("e,Em")
                .Add("a,Am")
                .Add("d,Dm")
                .Add("g,Gm")
                .Add("c,Cm")
                .Add("f,Fm")
                .Add("b,Bbm")
                .Add("es,Ebm")
                .Add("as,Abm")
            End With
            ' Index 6 is a minor, which the Tonality formula turns into 0, like C in major.
            cmbTonality.SelectedIndex = 6
            ChangeTreeView(True)
            TreeViewNodesSet(0)
        End If
    End Sub
    ''' <summary>
    ''' Replays a slot onto the tree in the same pre-order NodesSetCollection used, one stored value
    ''' per node. If the list runs out first, it stops and leaves the remaining nodes as they are.
    ''' Each group is then recomputed from its leaves and each root from its groups: all checked
    ''' sets the parent, none clears it, and a mix expands it.
    ''' </summary>
    Private Sub TreeViewNodesSet(ByVal Major As Short)
        With trvChord
            Dim bolParent As Boolean
            Dim shtCollectionCount As Integer
            Dim shtCheckCount1 As Short
            Dim shtCheckCount2 As Short
            If colTreeViewCheck(Major).Count > 0 Then
                bolNodeCheckAuto = True
                For i1 As Integer = 0 To .Nodes.Count - 1
                    shtCollectionCount += 1
                    If shtCollectionCount > colTreeViewCheck(Major).Count Then bolNodeCheckAuto = False : Exit Sub
                    ' Slot items are Booleans from NodesSetCollection or "True"/"False" strings
                    ' read from InitNew.txt. The assignment converts either form.
                    .Nodes.Item(i1).Checked = colTreeViewCheck(Major).Item(shtCollectionCount)
                    For i2 As Integer = 0 To .Nodes.Item(i1).Nodes.Count - 1
                        shtCollectionCount += 1
                        If shtCollectionCount > colTreeViewCheck(Major).Count Then bolNodeCheckAuto = False : Exit Sub
                        .Nodes.Item(i1).Nodes.Item(i2).Checked = colTreeViewCheck(Major).Item(shtCollectionCount)
                        For i3 As Integer = 0 To .Nodes.Item(i1).Nodes.Item(i2).Nodes.Count - 1
                            shtCollectionCount += 1
                            If shtCollectionCount > colTreeViewCheck(Major).Count Then bolNodeCheckAuto = False : Exit Sub
                            .Nodes.Item(i1).Nodes.Item(i2).Nodes.Item(i3).Checked = colTreeViewCheck(Major).Item(shtCollectionCount)
                            If .Nodes.Item(i1).Nodes.Item(i2).Nodes.Item(i3).Checked Then shtCheckCount2 += 1
                        Next
                        If .Nodes.Item(i1).Nodes.Item(i2).Nodes.Count = shtCheckCount2 Then
                            .Nodes.Item(i1).Nodes.Item(i2).Checked = True
                            shtCheckCount1 += 1
                        ElseIf shtCheckCount2 = 0 Then
                            .Nodes.Item(i1).Nodes.Item(i2).Checked = False
                        Else
                            .Nodes.Item(i1).Nodes.Item(i2).Expand()
                            bolParent = True
                        End If
                        shtCheckCount2 = 0
                    Next
                    ' A root with a partly checked group is only expanded; its own check state
                    ' stays as replayed.
                    If bolParent Then
                        .Nodes.Item(i1).Expand()
                        bolParent = False
                    ElseIf .Nodes.Item(i1).Nodes.Count = shtCheckCount1 Then
                        .Nodes.Item(i1).Checked = True
                    ElseIf shtCheckCount1 = 0 Then
                        .Nodes.Item(i1).Checked = False
                    Else
                        .Nodes.Item(i1).Expand()
                    End If
                    shtCheckCount1 = 0
                Next
                bolNodeCheckAuto = False
            ElseIf Me.Tag <> "Edit" Then
                For i As Integer = 0 To .Nodes.Count - 1
                    .Nodes.Item(i).Checked = True
                    .Nodes.Item(i).Expand()
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' Captures the tree's check states in pre-order into one slot, replacing what it held. If the
    ''' first root is unchecked nothing is stored and the slot stays empty, so TreeViewNodesSet
    ''' later checks everything outside edit mode.
    ''' </summary>
    Private Sub NodesSetCollection(ByVal Major As Short)
        With trvChord
            colTreeViewCheck(Major).Clear()
            If .Nodes.Item(0).Checked Then
                For i1 As Integer = 0 To .Nodes.Count - 1
                    colTreeViewCheck(Major).Add(.Nodes.Item(i1).Checked)
                    For i2 As Integer = 0 To .Nodes.Item(i1).Nodes.Count - 1
                        colTreeViewCheck(Major).Add(.Nodes.Item(i1).Nodes.Item(i2).Checked)
                        For i3 As Integer = 0 To .Nodes.Item(i1).Nodes.Item(i2).Nodes.Count - 1
                            colTreeViewCheck(Major).Add(.Nodes.Item(i1).Nodes.Item(i2).Nodes.Item(i3).Checked)
                        Next
                    Next
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' Enables or greys out every control that only matters for exercises: part choice, levels,
    ''' chord tree and the three option boxes.
    ''' </summary>
    Private Sub chkExercises_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExercises.CheckedChanged
        With CType(sender, CheckBox)
            If .Checked Then
                rbtExeBass.Enabled = True
                rbtExeSop.Enabled = True
                nudChordAssistant.Enabled = True
                nudCorrection.Enabled = True
                lblChordAssistant.ForeColor = Color.Black
                lblCorrection.ForeColor = Color.Black
                grpChord.Enabled = True
                chkChangeKey.Enabled = True
                chkNotHarmony.Enabled = True
                chkInterval.Enabled = True
            Else
                rbtExeBass.Enabled = False
                rbtExeSop.Enabled = False
                nudChordAssistant.Enabled = False
                nudCorrection.Enabled = False
                lblChordAssistant.ForeColor = Color.Gray
                lblCorrection.ForeColor = Color.Gray
                grpChord.Enabled = False
                chkChangeKey.Enabled = False
                chkNotHarmony.Enabled = False
                chkInterval.Enabled = False
            End If
        End With
    End Sub
    ''' <summary>
    ''' A user check on any node is copied to its children. Setting a child's Checked raises
    ''' AfterCheck again, so checking a category reaches every leaf. Skipped while bolNodeCheckAuto
    ''' is set.
    ''' </summary>
    Private Sub trvChord_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvChord.AfterCheck
        If Not bolNodeCheckAuto Then
            With e.Node
                Dim bolNodeChecked As Boolean = .Checked
                For i As Integer = 0 To .Nodes.Count - 1
                    .Nodes.Item(i).Checked = bolNodeChecked
                Next
            End With
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If grpChord.Enabled Then

            ''和音
            colChords.Clear()

            With trvChord
                Dim strTag As String
                For i1 As Integer = 0 To .Nodes.Count - 1
                    For i2 As Integer = 0 To .Nodes.Item(i1).Nodes.Count - 1
                        For i3 As Integer = 0 To .Nodes.Item(i1).Nodes.Item(i2).Nodes.Count - 1
                            strTag = .Nodes.Item(i1).Nodes.Item(i2).Nodes.Item(i3).Tag
                            If .Nodes.Item(i1).Nodes.Item(i2).Nodes.Item(i3).Checked And strTag <> "" Then
                                ' Minor tags get the same 1000 offset as in OK_Button_Click.
                                If Score.IsMinor(0) Then
                                    cChord.Load(CInt(strTag) + 1000)
                                Else
                                    cChord.Load(CInt(strTag))
                                End If

                            End If
                        Next
                    Next
                Next
            End With
            Score.ChordAssistant = Convert.ToInt16(nudChordAssistant.Value)
            Score.CorrectionLevel = Convert.ToInt16(nudCorrection.Value)
        End If

        With frmBase.FreezeToolStripBtn
            .Image = My.Resources.btnUnFreeze1
            .ToolTipText = fMessage.StringWord(113)
            .Tag = "unFreeze"
            .Checked = True
        End With

        frmBase.EditNewToolStripButtons(True)

        Score.ID = txtID.Text
        Score.IsSample = chkSample.Checked
        Score.Title = txtTitle.Text
        Score.Copyright = txtCopyright.Text

        Dim StreamW As System.IO.StreamWriter
        Dim InitFile As String
        InitFile = Application.CommonAppDataPath & "\" & "OldFileChange.txt"
        StreamW = New System.IO.StreamWriter(InitFile, False, System.Text.Encoding.Default)
        With StreamW

            .WriteLine(txtCopyright.Text)
            .WriteLine(txtID.Text)

            With trvChord
                For i1 As Integer = 0 To .Nodes.Count - 1
                    StreamW.WriteLine(CInt(.Nodes.Item(i1).Checked))
                    For i2 As Integer = 0 To .Nodes.Item(i1).Nodes.Count - 1
                        StreamW.WriteLine(CInt(.Nodes.Item(i1).Nodes.Item(i2).Checked))
                        For i3 As Integer = 0 To .Nodes.Item(i1).Nodes.Item(i2).Nodes.Count - 1
                            StreamW.WriteLine(CInt(.Nodes.Item(i1).Nodes.Item(i2).Nodes.Item(i3).Checked))
                        Next
                    Next
                Next
            End With
            .Close()
        End With
        SetEdit(True)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        fMain.Select()

    End Sub

    Private Sub txtAdvice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdvice.TextChanged
        ' Only numeric text is looked up, so typing letters leaves the previous advice label
        ' unchanged.
        If IsNumeric(txtAdvice.Text) Then lblAdvice.Text = fMessage.Advice(CInt(txtAdvice.Text))
    End Sub

    Private Sub cmbTimeLower_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTimeLower.SelectedIndexChanged
        ' Sets the resolution cap from the lower-number index: index 0 gives 8, index 1 gives 4,
        ' and index 2 gives 8 - 8 = 0, which is raised to 2. nudTimeUpper_ValueChanged may set a
        ' tighter cap when the beats change.
        Dim shtNudResolution As Short = 8 - cmbTimeLower.SelectedIndex * 4
        If shtNudResolution = 0 Then shtNudResolution = 2
        nudResolution.Maximum = shtNudResolution
    End Sub

    ''' <summary>
    ''' Snaps resolution to 1, 2, 4 or 8 by comparing with the last settled value. Stepping up from
    ''' 2 to 3 becomes 4, and stepping down from 4 to 3 becomes 2; 5 to 7 go to 8 when rising and 4
    ''' when falling. Setting Value inside the handler raises it again, and the nested call stores
    ''' the snapped value before this call does.
    ''' </summary>
    Private Sub nudResolution_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudResolution.ValueChanged
        '新しい解像度のセットを行う
        Select Case nudResolution.Value
            Case 3
                If nudResolution.Value > nudResolutionValue Then
                    nudResolution.Value = 4
                Else
                    nudResolution.Value = 2
                End If
            Case 5, 6, 7
                If nudResolution.Value > nudResolutionValue Then
                    nudResolution.Value = 8
                Else
                    nudResolution.Value = 4
                End If
        End Select
        nudResolutionValue = Convert.ToInt16(nudResolution.Value)
    End Sub

    ''' <summary>
    ''' Toggles the product group with a stepped resize between 600 and 730 designer units. The
    ''' group is shown only after growing and hidden before shrinking.
    ''' </summary>
    Private Sub btnHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHide.Click
        With Me
            If Not grpProduct.Visible Then
                For i As Integer = 600 To 730 Step 2
                    .Height = i * .CurrentAutoScaleDimensions.Height / 12
                Next
                grpProduct.Visible = True
            Else
                grpProduct.Visible = False
                ' Collapsing first converts the current pixel height back to designer units. With
                ' CurrentAutoScaleDimensions.Height 15, a height of 912 gives about 730, and the
                ' loop counts down from there to 600.
                For i As Integer = .Height * 12 / .CurrentAutoScaleDimensions.Height To 600 Step -2
                    .Height = i * .CurrentAutoScaleDimensions.Height / 12
                Next
            End If

        End With
    End Sub

    Private Sub txtCopyright_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCopyright.GotFocus
        If User.Copyright <> "" And Not CopyrightMessage Then
            CopyrightMessage = True
            MessageBox.Show(fMessage.StringWord(461), fMessage.StringDisplay(64), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
