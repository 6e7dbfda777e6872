' Event handlers that turn menu, toolbar, splitter and numeric-control actions into calls on the
' shared helper forms (fMain, fIO, fControl, fMessage, fPrint, fChord) and on the global Score,
' User and note collections. Most handlers are thin: they check a guard such as a selected note
' index, a bar count or IsLicense, and then delegate. The heavier logic covers assigning voices by
' range, tie toggling, the paired assist and correction settings, edit mode with freeze and
' unfreeze locking, and a one-time move of the exercise folders. The edit-mode handlers share
' Score.UnLock, the Tag of FreezeToolStripBtn and IsEdit, so these must stay consistent when any
' of them changes.
Imports System.IO

Partial Public Class frmBase
    Inherits System.Windows.Forms.Form

#Region "-- 新規作成メニュー --"

    ''' <summary>
    ''' Runs only after SaveCheck allows the current score to be left; the dialog's Tag "New"
    ''' selects the new-score path of dlgNew, while the edit handler below opens the same dialog
    ''' with "Edit".
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemNew.Click, ToolStripbtnNew.Click

        If SaveCheck() = False Then
            Exit Sub
        End If

        Dim fNew As New dlgNew
        fNew.Tag = "New"
        fNew.ShowDialog(Me)
        ' Focus returns to the score view so keyboard input goes to it after the modal dialog
        ' closes.
        fMain.Select()

    End Sub
#End Region

#Region "-- 終了メニェー --"
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemExit.Click
        Me.Close()

    End Sub
#End Region

#Region "-- 再生ボタン --"
    Private Sub ToolStripBtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnPlay.Click, PlayToolStripMenuItem.Click

        ' Playback starts from StartPlayArea, which other code keeps as the current area; the
        ' play-from-top handler resets it to 1 first.
        fControl.Play_Music(StartPlayArea)

    End Sub
#End Region

#Region "-- Score ファイルを開く --"
    Private Sub ToolStripMenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpen.Click
        fIO.OpenFiles()

    End Sub
#End Region

#Region "-- Score ファイルを保存する --"
    Private Sub ToolStripMenuItemSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSaveAs.Click
        ' Both conditions are required, so an empty score or an unlicensed session does nothing
        ' here; And (not AndAlso) evaluates both sides.
        If Score.Bars > 0 And IsLicense Then
            fIO.SaveAsFiles()
        End If

    End Sub
    Private Sub GetChordPropaty(ByVal cChord As Chord)

    End Sub

    Private Sub ToolStripButtonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOpen.Click
        fIO.OpenFiles()
    End Sub

    Private Sub ToolStripButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' An empty FilePath means the score has never been saved, so the user is asked for a name;
        ' otherwise the score is written back to its existing path.
        If Score.FilePath = "" Then
            fIO.SaveAsFiles()
        Else : fIO.ExercisesSave(Score.FilePath, False)

        End If
    End Sub

    Private Sub ToolStripMenuItemPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemPrint.Click, ToolStripButtonPrint.Click
        ' Printing needs at least one bar. Licensed users get the print dialog; unlicensed users
        ' get the message, except when Score.ID is "LAYLA", where nothing is shown.
        If Score.Bars > 0 Then
            If IsLicense Then

                fPrint.ShowDialog()
                fPrint.Select()
            ElseIf Not Score.ID = "LAYLA" Then
                MessageBox.Show(fMessage.StringWord(338), _
                                fMessage.StringDisplay(20), _
                                MessageBoxButtons.OK)
            End If
        End If

    End Sub

    Private Sub ToolStripMenuPageSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuPageSetUp.Click, ToolStripButtonPrintSetUp.Click
        If fPrint.PageSetupDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
        End If

    End Sub

#End Region

#Region "-- ウインドウサイズ変更 --"
    Private Sub SplitContainer3_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting Panel2's minimum to the total width minus the chord panel width and 5 pixels
        ' caps how wide Panel1 can grow. For example, with a width of 800 and fChord.Width of 200,
        ' Panel2 must stay at least 595 wide.
        SplitContainer3.Panel2MinSize = SplitContainer3.Width - fChord.Width - 5

    End Sub


    Private Sub SplitContainer3_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        ' The score view width is whatever remains of the outer panel after the chord panel's
        ' share.
        fMain.Width = SplitContainer1.Panel1.Width - SplitContainer3.Panel1.Width

        ' Restores the cursor set by the SplitterMoving handler once the drag ends.
        Me.Cursor = Cursors.Default
        fMain.Select()
    End Sub


    Private Sub SplitContainer3_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles SplitContainer3.SplitterMoving
        Me.Cursor = Cursors.VSplit
    End Sub


    Private Sub SplitContainer2_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        ' The message pane fills the lower panel minus the status strip, and the score view takes
        ' the outer height left above the lower panel, so the three heights stay in step after a
        ' drag.
        fMessage.Height = SplitContainer2.Panel2.Height - StatusStrip1.Height
        fMain.Height = SplitContainer1.Panel1.Height - SplitContainer2.Panel2.Height
        ' The chord view keeps its top offset and stretches to the bottom of the upper panel.
        fChord.Height = SplitContainer2.Panel1.Height - fChord.Top
        Me.Cursor = Cursors.Default
        fMain.Select()
    End Sub

    Private Sub SplitContainer2_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles SplitContainer2.SplitterMoving
        Me.Cursor = Cursors.HSplit
    End Sub

    ''' <summary>
    ''' Each SplitterMoving handler only sets the drag cursor; the matching SplitterMoved handler
    ''' sets the default cursor again.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles SplitContainer1.SplitterMoving
        Me.Cursor = Cursors.VSplit

    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
        ' Recomputes the score view width the same way as the SplitContainer3 handler and makes
        ' the message pane as wide as its panel.
        fMain.Width = SplitContainer1.Panel1.Width - SplitContainer3.Panel1.Width
        fMessage.Width = SplitContainer2.Panel2.Width
        Me.Cursor = Cursors.Default
        fMain.Select()
    End Sub
#End Region

#Region "Note Delete"
    Private Sub ToolStripBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnDelete.Click, DeleteNoteToolStripMenuItem.Click

        ' CurNoteIndex is 0 when no note is selected, so deletion runs only for a real selection
        ' and redraws through the score picture box.
        If CurNoteIndex > 0 Then
            Note.Delete(CurNoteIndex, fMain.picScore)
        End If

    End Sub
#End Region

#Region "-- 緊急停止ボタン --"
    Private Sub ToolStripBtnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnStop.Click, StopToolStripMenuItem.Click
        fControl.Stop_Music()
    End Sub
#End Region

#Region "-- 一時停止ボタン --"
    Private Sub ToolStripBtnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnPause.Click, PauseToolStripMenuItem.Click
        fControl.Pause_Music()

    End Sub
#End Region

#Region "-- 訂正メニュー --"
    Private Sub ReplaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceToolStripMenuItem.Click, ReplaceRToolStripMenuItem.Click
        fIO.Replace_Files()
    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        fIO.Add_Files()
    End Sub

    Private Sub AddAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddAToolStripMenuItem.Click
        fIO.Add_Files()
    End Sub

    Private Sub ToolStripbtnCorrect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripbtnCorrect.Click, CorrectAllAToolStripMenuItem.Click
        fMessage.ButtonCorrect()

    End Sub
#End Region

#Region "-- Voice Select --"

#Region "Bass"
    ''' <summary>
    ''' Voices are numbered 1 Bass, 2 Tenor, 3 Alto, 4 Soprano. FixVoicesAll uses the same numbering
    ''' and subtracts 1 to choose a range.
    ''' </summary>
    Private Sub BassToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BassToolStripButton.Click, BassBToolStripMenuItem.Click
        Voice_Select(1)
    End Sub

#End Region
#Region "Tenor"
    Private Sub TenorToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenorToolStripButton.Click, TenorTToolStripMenuItem.Click
        Voice_Select(2)

    End Sub
#End Region

#Region "Alto"
    Private Sub AltoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltoToolStripButton.Click, AltoAToolStripMenuItem.Click
        Voice_Select(3)
    End Sub
#End Region

#Region "Soprano"
    Private Sub SopranoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SopranoToolStripButton.Click, SopranoSToolStripMenuItem.Click
        Voice_Select(4)
    End Sub
#End Region

#Region "FixVoicesAll"


    ''' <summary>
    ''' Assigns Voice to every enabled note that has no voice yet (Voice &lt; 0) and whose pitch
    ''' lies within that voice's inclusive range from Score, and returns how many notes changed.
    ''' </summary>
    Private Function FixVoicesAll(ByVal Voice As Short) As Integer
        Dim cNote As clsNotes
        Dim nLow, nHigh As Short
        Dim nCount As Integer
        ' Voice 1 to 4 maps to cases 0 to 3. Any other value leaves nLow and nHigh at 0, so only
        ' pitch number 0 could match.
        Select Case Voice - 1
            Case 0
                nLow = Score.RangeBasL
                nHigh = Score.RangeBasH
            Case 1
                nLow = Score.RangeTnrL
                nHigh = Score.RangeTnrH
            Case 2
                nLow = Score.RangeAltL
                nHigh = Score.RangeAltH
            Case 3
                nLow = Score.RangeSopL
                nHigh = Score.RangeSopH
        End Select

        ' colNotes is 1-based. Each clsNotes item is read with its own collection index ni, so the
        ' per-note properties take the same index as the item lookup.
        For ni As Integer = 1 To colNotes.Count
            cNote = colNotes.Item(ni)
            With cNote
                Dim bMatch As Boolean
                ' Alto and Soprano (3, 4) take only notes with Position above 30, and Bass and
                ' Tenor (1, 2) take only notes below 30. A note at exactly 30 meets neither test
                ' and is not assigned by this function.
                If Voice > 2 Then
                    bMatch = .Enabled(ni) And ( _
                    .Voice(ni) < 0) And ( _
                    .PitchNumber(ni) >= nLow) And ( _
                    .PitchNumber(ni) <= nHigh) And ( _
                    .Position(ni) > 30)
                    If bMatch Then

                        ' The True argument is passed to every assignment made here. Because
                        ' nCount rises only on a match, the return value counts the notes that
                        ' were assigned.
                        Note.FixVoice(Voice, ni, True)

                        nCount = nCount + 1
                    End If
                Else
                    bMatch = .Enabled(ni) And ( _
                    .Voice(ni) < 0) And ( _
                    .PitchNumber(ni) >= nLow) And ( _
                    .PitchNumber(ni) <= nHigh) And ( _
                    .Position(ni) < 30)
                    If bMatch Then

                        Note.FixVoice(Voice, ni, True)

                        nCount = nCount + 1
                    End If

                End If

            End With

        Next

        Return nCount
    End Function
#End Region
#End Region

#Region "Tie"

    ''' <summary>
    ''' Toggles a tie on the selected note. If a tie already exists it is deleted. Otherwise a tie
    ''' is made to a combinable neighbour, and the mode-0 result from Combine_Note is tried before
    ''' the mode-1 result.
    ''' </summary>
    Private Sub TieToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TieToolStripButton.Click, TieTToolStripMenuItem.Click
        Dim nIndex, nHead, nTail As Integer
        Dim pctScore As PictureBox
        nIndex = CurNoteIndex
        If nIndex > 0 Then
            pctScore = fMain.picScore

            ' Combine_Note returns a note index greater than 0 when a note can be tied in that
            ' direction; 0 means none.
            nHead = Combine_Note(nIndex, 0)
            nTail = Combine_Note(nIndex, 1)

            ' An existing tie takes priority, so clicking on a tied note always removes the tie
            ' and never adds a second one.
            If cNote.TieIndex(nIndex) > 0 Then
                Tie.Delete(cNote.TieIndex(nIndex), pctScore)
            ElseIf nHead > 0 Or nTail > 0 Then

                If nHead > 0 Then
                    Tie.Load(nIndex, nHead, pctScore)
                ElseIf nTail > 0 Then
                    Tie.Load(nIndex, nTail, pctScore)
                End If

            End If
        End If

    End Sub
#End Region

#Region "Sharp ,Flat Select"

    Private Sub SharpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SharpToolStripButton.Click, SharpUToolStripMenuItem.Click
        Dim nIndex, nPitchNumber As Integer
        nIndex = CurNoteIndex
        ' Only a selected note that already has a voice (Voice > 0) can be raised; notes without a
        ' voice are ignored.
        If nIndex > 0 Then

            If cNote.Voice(nIndex) > 0 Then

                ' The default indexed property of cNote gives the note's current pitch number,
                ' which HalfNote uses with direction +1.
                nPitchNumber = cNote(nIndex)
                'Sharp/Flat
                If Not cSharpFlat.HalfNote(nIndex, 1, nPitchNumber) = "" Then
                    ' HalfNote returns an empty string when no sharp step is possible, and the
                    ' change is applied only when it returns a value; it is called a second time
                    ' to get the value it passes on.
                    cSharpFlat.HalfInterval(cSharpFlat.HalfNote(nIndex, 1, nPitchNumber), nIndex, 1)
                End If

            End If
        End If

    End Sub

    Private Sub FlatToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatToolStripButton.Click, FlatDToolStripMenuItem.Click
        Dim nIndex, nPitchNumber As Integer
        nIndex = CurNoteIndex
        If nIndex > 0 Then

            If cNote.Voice(nIndex) > 0 Then

                ' Same flow as the sharp handler, with direction -1 for a flat; an empty HalfNote
                ' result leaves the note unchanged.
                nPitchNumber = cNote(nIndex)
                'Sharp/Flat
                If Not cSharpFlat.HalfNote(nIndex, -1, nPitchNumber) = "" Then
                    cSharpFlat.HalfInterval(cSharpFlat.HalfNote(nIndex, -1, nPitchNumber), nIndex, -1)
                End If

            End If
        End If

    End Sub

#End Region

#Region "Fix Fixed-LengthNote"

    ''' <summary>
    ''' The menu item and the toolbar button are two views of one setting. Whichever is clicked
    ''' copies its Checked state to the other and then sets the image, User.FixLength and the
    ''' tooltip text to match.
    ''' </summary>
    Private Sub FixedLengthFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixedLengthFToolStripMenuItem.Click
        Dim mnuFix As ToolStripMenuItem
        Dim tbFix As ToolStripButton
        mnuFix = sender
        tbFix = FixToolStripButton
        tbFix.Checked = mnuFix.Checked
        ' When checked, fixed-length input is on and tooltip word 95 is shown; when unchecked,
        ' word 80.
        If tbFix.Checked Then
            tbFix.Image = My.Resources.btnFixA4a1
            User.FixLength = True
            tbFix.ToolTipText = fMessage.StringWord(95)
        Else
            tbFix.Image = My.Resources.btnFixB5a
            User.FixLength = False
            tbFix.ToolTipText = fMessage.StringWord(80)
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the menu handler above: here the button is the source and the menu item follows
    ''' it.
    ''' </summary>
    Private Sub FixToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FixToolStripButton.Click
        Dim mnuFix As ToolStripMenuItem
        Dim tbFix As ToolStripButton
        tbFix = sender
        mnuFix = FixedLengthFToolStripMenuItem
        mnuFix.Checked = tbFix.Checked
        If tbFix.Checked Then
            tbFix.Image = My.Resources.btnFixA4a1
            User.FixLength = True
            tbFix.ToolTipText = fMessage.StringWord(95)
        Else
            tbFix.Image = My.Resources.btnFixB5a
            User.FixLength = False
            tbFix.ToolTipText = fMessage.StringWord(80)
        End If

    End Sub

#End Region

#Region "Delete File"
    Private Sub DeleteFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteFileToolStripMenuItem.Click

        fIO.Delete_Files()

    End Sub
#End Region

#Region "Save As"
    ''' <summary>
    ''' Clicking the main part of the split button opens its drop-down instead of running a default
    ''' action, so the user always picks a save option.
    ''' </summary>
    Private Sub SaveToolStripSplitButton_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripSplitButton.ButtonClick
        SaveToolStripSplitButton.ShowDropDown()

    End Sub
#End Region

#Region "問題機能レベル処理"
    ''' <summary>
    ''' One method drives two independent groups. Values 0 to 3 set the chord-assist level, and
    ''' values 10 to 12 set the correction mode after an offset of 10. Each case checks exactly one
    ''' menu item in its group and sets the group's NumericUpDown to the matching 0-based value, so
    ''' the menus and the spinners stay in sync.
    ''' </summary>
    Private Sub Correction_Changed(ByVal Value As Short)
        Select Case Value
            Case 0
                HiLevelAssistHToolStripMenuItem.Checked = False
                MidLevelAssistMToolStripMenuItem.Checked = False
                LowLevelAssistLToolStripMenuItem.Checked = False
                NoAssistNToolStripMenuItem.Checked = True
                ' Setting a NumericUpDown to the value it already holds does not raise
                ' ValueChanged, so the call from the spinner's own handler does not start an
                ' endless loop.
                nudChordAssistant.Value = 0
            Case 1
                HiLevelAssistHToolStripMenuItem.Checked = False
                MidLevelAssistMToolStripMenuItem.Checked = False
                LowLevelAssistLToolStripMenuItem.Checked = True
                NoAssistNToolStripMenuItem.Checked = False
                nudChordAssistant.Value = 1

            Case 2
                HiLevelAssistHToolStripMenuItem.Checked = False
                MidLevelAssistMToolStripMenuItem.Checked = True
                LowLevelAssistLToolStripMenuItem.Checked = False
                NoAssistNToolStripMenuItem.Checked = False
                nudChordAssistant.Value = 2
            Case 3
                HiLevelAssistHToolStripMenuItem.Checked = True
                MidLevelAssistMToolStripMenuItem.Checked = False
                LowLevelAssistLToolStripMenuItem.Checked = False
                NoAssistNToolStripMenuItem.Checked = False
                nudChordAssistant.Value = 3
            ' Case 10 means no correction (spinner 0), case 11 the package mode (spinner 1) and
            ' case 12 real-time correction (spinner 2). Any other value only gives focus back to
            ' the score view.
            Case 10
                RealTimeRToolStripMenuItem.Checked = False
                PackagePToolStripMenuItem.Checked = False
                NoCorrectionNToolStripMenuItem.Checked = True
                nudCorrection.Value = 0
            Case 11
                RealTimeRToolStripMenuItem.Checked = False
                PackagePToolStripMenuItem.Checked = True
                NoCorrectionNToolStripMenuItem.Checked = False
                nudCorrection.Value = 1
            Case 12
                RealTimeRToolStripMenuItem.Checked = True
                PackagePToolStripMenuItem.Checked = False
                NoCorrectionNToolStripMenuItem.Checked = False
                nudCorrection.Value = 2
        End Select
        fMain.Select()

    End Sub

    Private Sub HiLevelAssistHToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HiLevelAssistHToolStripMenuItem.Click
        Correction_Changed(3)

    End Sub

    Private Sub MidLevelAssistMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MidLevelAssistMToolStripMenuItem.Click
        Correction_Changed(2)

    End Sub

    Private Sub LowLevelAssistLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowLevelAssistLToolStripMenuItem.Click
        Correction_Changed(1)

    End Sub

    Private Sub NoAssistNToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoAssistNToolStripMenuItem.Click
        Correction_Changed(0)

    End Sub

    Private Sub RealTimeRToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimeRToolStripMenuItem.Click
        Correction_Changed(12)

    End Sub

    Private Sub PackagePToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PackagePToolStripMenuItem.Click
        Correction_Changed(11)
    End Sub

    Private Sub NoCorrectionNToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoCorrectionNToolStripMenuItem.Click
        Correction_Changed(10)

    End Sub

    Private Sub nudChordAssistant_ValueChanged(ByVal sender As System.Windows.Forms.NumericUpDown, ByVal e As System.EventArgs) Handles nudChordAssistant.ValueChanged
        ' The spinner value goes through unchanged, because assist levels are 0 to 3 in both
        ' places.
        Correction_Changed(Convert.ToInt16(sender.Value))

    End Sub

    Private Sub nudCorrection_ValueChanged(ByVal sender As System.Windows.Forms.NumericUpDown, ByVal e As System.EventArgs) Handles nudCorrection.ValueChanged
        ' Adds 10 to reach the correction cases. For example, a spinner value of 1 becomes 11 and
        ' checks the package menu item.
        Correction_Changed(Convert.ToInt16(sender.Value + 10))

    End Sub

#End Region

#Region "Option Dialog"

    Private Sub OptionOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionOToolStripMenuItem.Click
        Dim fOption As New DlgOption
        fOption.ShowDialog()
    End Sub
#End Region

#Region "-- トップから再生 --"

    Private Sub PlayTopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBtnPlayTop.Click, PlayTopToolStripMenuItem.Click
        ' Stops any playback first, and if a note insertion is still open (CurInsertArea > 0), has
        ' its pitch checked and closes it before playing.
        fControl.Stop_Music()
        If CurInsertArea > 0 Then
            fMain.CheckNotePitch(CurInsertArea)
            CurInsertArea = 0
        End If

        ' Playback restarts from the first area, and StartPlayArea keeps that value for later Play
        ' clicks.
        StartPlayArea = 1

        fControl.Play_Music(StartPlayArea)

    End Sub

#End Region

#Region "-- アバウトメニュー --"

    Private Sub AboutAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutAToolStripMenuItem.Click
        My.Forms.AboutBox1.ShowDialog()

    End Sub

#End Region

#Region "-- ライセンス追加 --"

    Private Sub AddLicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddLicenseToolStripMenuItem.Click
        Dim fRegist As New frmRegist
        fRegist.ShowDialog()
    End Sub

#End Region

#Region "-- ヘルプの内容 --"

    Private Sub ContentsCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsCToolStripMenuItem.Click

        ' Errors from opening HelpFile, such as a missing file, are shown in an error box instead
        ' of being thrown.
        Try
            Help.ShowHelp(Me, HelpFile)
        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "CreativeCommons ラベルクリック処理"
    Private Sub lblLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLink.Click
        Dim Proceed As New Process
        Dim strFileName As String
        ' Takes everything from character 33 onward of CommentURL and appends it to the base
        ' address with the language folder. CommentURL must have at least 33 characters, or
        ' Substring throws before the Try block is reached.
        Dim CCode As String = Score.CommentURL.Substring(33)
        strFileName = "http://www.vendor-site.example/wasei" & LangFolder(User.Language) & CCode
        ' The address is given as the process file name, so with the shell handling it, it opens
        ' in the default browser. Any start failure is shown as a message.
        Proceed.StartInfo.FileName = strFileName

        Proceed.StartInfo.CreateNoWindow = True
        Try
            Proceed.Start()

        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


    End Sub
#End Region

#Region "訂正 参照強制"
    Private Sub nudCorrection_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shows a value of 0 in salmon and any other value in white. This handler has no Handles
        ' clause, so it runs only where other code attaches it.
        If nudCorrection.Value = 0 Then
            nudCorrection.BackColor = Color.Salmon
        Else
            nudCorrection.BackColor = Color.White
        End If

    End Sub

    Private Sub nudChordAssistant_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If nudChordAssistant.Value = 0 Then
            nudChordAssistant.BackColor = Color.Salmon
        Else
            nudChordAssistant.BackColor = Color.White
        End If

    End Sub
#End Region


#Region "-- Desktopharmony ホームページ --"

    Private Sub DeskTopHarmonySiteDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeskTopHarmonySiteDToolStripMenuItem.Click
        Dim strFileName As String

        ' The site address depends on User.Language through LangFolder, and WebSiteOpen does the
        ' launch.
        strFileName = "http://www.product-site.example" & LangFolder(User.Language) & "/index.html"

        WebSiteOpen(strFileName)


    End Sub

#End Region

#Region "-- Desktopharmony 1.2 Help ホームページ --"

    Private Sub HarmonySiteHToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HarmonySiteHToolStripMenuItem.Click
        Dim Proceed As New Process
        Dim strFileName As String

        ' Starts the process the same way as lblLink_Click, with a fixed page under the language
        ' folder.
        strFileName = "http://www.vendor-site.example/wasei" & LangFolder(User.Language) & "/wasei.html"

        Proceed.StartInfo.FileName = strFileName
        Proceed.StartInfo.CreateNoWindow = True
        Try
            Proceed.Start()

        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


    End Sub

#End Region

#Region "-- ナビメニュー --"

    Private Sub NaviToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NaviToolStripMenuItem.Click, NaviToolStripBtn.Click
        Dim fNavi As New frmNavi
        fNavi.ShowDialog(Me)

    End Sub

#End Region

#Region "-- ライセンス解除 --"

    Private Sub RemoveLicenseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveLicenseToolStripMenuItem.Click
        Dim fRegist As New frmRegist
        ' The "Delete" Tag tells frmRegist to remove a license instead of adding one, as
        ' AddLicenseToolStripMenuItem does with no Tag.
        fRegist.Tag = "Delete"
        fRegist.ShowDialog()

    End Sub
#End Region

#Region "バージョンチェック"
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is disabled before VerCheck runs, so the check runs once per time the timer is
        ' enabled and does not repeat while VerCheck is busy.
        Timer1.Enabled = False
        VerCheck()

    End Sub
#End Region

#Region "アドライセンス アドレスクリック"
    Private Sub lblAddLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAddLicense.Click
        Dim fRegist As New frmRegist
        ' Scores whose ID starts with "User" open registration in "User" mode. Score.ID must have
        ' at least four characters for Substring(0, 4).
        If Score.ID.Substring(0, 4) = "User" Then
            fRegist.Tag = "User"
            fRegist.ShowDialog()
        Else
            fRegist.ShowDialog()
        End If

    End Sub
#End Region

#Region "エントリーライセンス更新チェック"
    ''' <summary>
    ''' Builds a query-string fragment from saved settings: each of the three editions whose Entry
    ''' setting equals its fixed marker adds an "&amp;dN=" pair with its license. If any pair was
    ''' added, the fragment is passed as the Tag to frmRegist. If none matched, nothing is shown.
    ''' </summary>
    Private Sub Update_CheckEntry()

        Dim fRegist As frmRegist
        Dim strEntryLicense As String = ""
        With My.Settings
            If .Vol1STDEntry = "OKEDAWAY" Then
                strEntryLicense = "&d1=" & .Vol1STDLicense
            End If
            If .Vol1PROEntry = "NGROWING" Then
                strEntryLicense = strEntryLicense & "&d2=" & .Vol1PROLicense
            End If
            If .Vol1EXEntry = "WNANDOUT" Then
                strEntryLicense = strEntryLicense & "&d3=" & .Vol1EXLicense
            End If
        End With
        ' An empty fragment means no entry license needs updating. Clearing lblMessage first
        ' removes any old status text before the dialog appears.
        If Not strEntryLicense = "" Then
            lblMessage.Text = ""
            fRegist = New frmRegist

            'Change Free Registration
            fRegist.Tag = strEntryLicense

            fRegist.ShowDialog()
        End If

    End Sub
#End Region

#Region "Vol1 03_EXフォルダをVol9 01_EXフォルダに移行"
    ''' <summary>
    ''' Moves the saved Answer folders from the old Vol1 03_EX exercise tree to the Vol9 01_EX tree,
    ''' then deletes the old tree. This runs only while the source folder still exists, so once it
    ''' succeeds it does nothing on later calls.
    ''' </summary>
    Private Sub MovingEX_Folder()

        Dim strSourceFolder, strTargetFolder As String
        Dim strFromFolder, strToFolder As String
        Dim dir As String()

        strSourceFolder = DocFolderPath & "\Exercises\Vol1\03_EX"
        strTargetFolder = DocFolderPath & "\Exercises\Vol9\01_EX"

        Try
            If My.Computer.FileSystem.DirectoryExists(strSourceFolder) Then

                'Answer フォルダを移動している

                dir = {"\01_Sample", "\02_Stage1\01_b01", "\02_Stage1\02_b02", "\02_Stage1\03_b03", "\03_Stage2\01_s01", "\03_Stage2\02_s02", "\03_Stage2\03_s03", "\04_Stage3\01_b04", "\04_Stage3\02_s04", "\02_Stage1", "\03_Stage2", "\04_Stage3"}
                ' Entries 0 to 8 of dir are the leaf exercise folders that can hold an Answer
                ' folder; entries 9 to 11 are their stage parents, which have no Answer folder of
                ' their own. MoveDirectory without overwrite throws if the target Answer folder
                ' already exists.
                For i = 0 To 8
                    strFromFolder = strSourceFolder & dir(i) & "\Answer"
                    strToFolder = strTargetFolder & dir(i) & "\Answer"
                    If My.Computer.FileSystem.DirectoryExists(strFromFolder) Then
                        My.Computer.FileSystem.MoveDirectory(strFromFolder, strToFolder)

                    End If
                Next


                ' Deletes all 12 paths in array order, children before parents. The paths are not
                ' checked for existence first, so if one is missing, DeleteDirectory throws, the
                ' Catch shows the message and the remaining deletions are skipped.
                For i = 0 To 11
                    My.Computer.FileSystem.DeleteDirectory(strSourceFolder & dir(i), Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)

                Next

                ' Deletes the now-empty source root and anything still left under it.
                My.Computer.FileSystem.DeleteDirectory(strSourceFolder, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "-- 入り口メニュー --"
    Private Sub HowToToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HowToToolStripButton.Click

        frmStart.ShowDialog(Me)

    End Sub
#End Region

#Region "-- Edit 編集モード　Bar選択 --"

    Private Sub EditToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditNewToolStripBtn.Click, ExeEditToolStripMenuItem.Click

        ' Leaving unsaved edits needs confirmation, and Button2 (Cancel) is the default, so
        ' pressing Enter keeps the current work.
        If IsEdit Then
            If MessageBox.Show(fMessage.StringWord(462), "", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        SetEdit(False)

        ' InitialEdit stays True while the score is reloaded below, and is set back to False at
        ' the end.
        InitialEdit = True

        With FreezeToolStripBtn
            ' Score.UnLock sets the Freeze button state: an unlocked score shows the "Freeze"
            ' action, unchecked; a locked score shows "UnFreeze", checked. The freeze handler
            ' reads this Tag to decide which way to go.
            If Score.UnLock Then
                .Image = My.Resources.btnUnFreeze1
                .ToolTipText = fMessage.StringWord(112)
                .Tag = "Freeze"
                .Checked = False
            Else
                .Image = My.Resources.btnFreeze
                .ToolTipText = fMessage.StringWord(113)
                .Tag = "UnFreeze"
                .Checked = True
            End If
        End With

        With ChangekeyToolStripBtn
            ' The change-key button is shown only when ScorePlus.ChangeKey is set. It always
            ' starts unchecked with display text 36, to match the handler at the end of this file.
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

        ' The score is reopened from its own path after the buttons are set, so the reload runs
        ' with InitialEdit set.
        fIO.OpenFiles(Score.FilePath)

        Me.EditNewToolStripButtons(True)
        Me.EditNewToolStripBtn.Visible = False

        Me.ExeEditToolStripMenuItem.Visible = False
        InitialEdit = False
    End Sub

#End Region

#Region "-- Edit 編集モード　Freeze/Unfreeze --"
    Private Sub FreezeToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreezeToolStripBtn.Click, FreezToolStripMenuItem.Click

        FinishKeyPress()

        With FreezeToolStripBtn
            ' A Tag of "Freeze" means the score is currently unlocked and this click locks it; any
            ' other Tag unlocks it. Score.UnLock and the menu check mark are updated to match.
            If .Tag = "Freeze" Then

                For i As Integer = 1 To colNotes.Count

                    Dim wNote As clsNotes = CType(colNotes.Item(i), clsNotes)
                    With wNote

                        'Pitch Corrected 
                        If .Enabled(i) And .Voice(i) < 1 Then

                            MessageBox.Show(fMessage.StringWord(477), fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub

                        End If

                    End With
                Next
                For i As Integer = 1 To colNotes.Count
                    Dim wNote As clsNotes = CType(colNotes.Item(i), clsNotes)
                    wNote.Locked(i) = True
                Next

                ' Chord labels with text are locked. Empty labels are disabled and locked only
                ' where their area holds no notes, so empty areas that still have notes stay
                ' editable.
                For Each wLabel As ChordLabel In colChordLabel
                    If Not wLabel.Text = "" Then
                        wLabel.Locked = True
                    Else
                        If CurrentArea(wLabel.Area, "NoteCount") = 0 Then
                            wLabel.BackColor = clrChordDisable
                            wLabel.EnabledChordBox = False
                            wLabel.Locked = True
                        End If
                    End If
                Next


                .Image = My.Resources.btnFreeze
                .ToolTipText = fMessage.StringWord(113)
                .Tag = "UnFreeze"
                FreezToolStripMenuItem.Checked = True
                Score.UnLock = False
            Else
                For i As Integer = 1 To colNotes.Count

                    Dim wNote As clsNotes = CType(colNotes.Item(i), clsNotes)
                    wNote.Locked(i) = False
                Next
                For Each wLabel As ChordLabel In colChordLabel
                    wLabel.Locked = False
                    ' When unfreezing, labels marked HalfCadence keep their current colour, and
                    ' all other labels go back to the default colour.
                    If Not wLabel.HalfCadence Then
                        wLabel.BackColor = clrChordDefault
                    End If
                    wLabel.EnabledChordBox = True

                Next

                .Image = My.Resources.btnUnFreeze1
                .ToolTipText = fMessage.StringWord(112)
                .Tag = "Freeze"
                FreezToolStripMenuItem.Checked = False
                Score.UnLock = True

            End If

        End With

        ' Either way, the score is marked as edited afterwards.
        SetEdit(True)

        fMain.Select()

    End Sub
#End Region

#Region "-- Edit 編集モード新規 --"
    Private Sub EditToolStripBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripBtn.Click, InitEditToolStripMenuItem.Click
        ' Without a license, a score can be edited only when it has at most 4 bars, a lower time
        ' signature of 2, an upper time signature of at most 2, and Tonality(0) equal to 0. For
        ' example, 4 bars in 2/2 with tonality 0 pass, while 5 bars are refused. A frozen score
        ' (UnLock False) is refused in every case.
        If (Score.Bars > 4 Or Score.TimeSignature_Lower <> 2 Or Score.TimeSignature_Upper > 2 Or Score.Tonality(0) <> 0) And IsLicense = False Then
            MessageBox.Show(fMessage.StringWord(473), fMessage.StringDisplay(68), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf Score.UnLock = False Then
            MessageBox.Show(fMessage.StringWord(476), fMessage.StringDisplay(68), MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        End If


        Dim fNew As dlgNew

        fNew = New dlgNew
        ' The "Edit" Tag opens dlgNew on the current score instead of starting a new one.
        fNew.Tag = "Edit"
        fNew.ShowDialog()


        fMain.Select()

    End Sub
#End Region

#Region "-- 名前をつける 2.6.9--"
    Private Sub CompleteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompleteToolStripBtn.Click, CompleteToolStripMenuItem.Click

        ' SaveAsFiles returns the chosen path, or an empty string when nothing was saved. Only a
        ' real path is reopened, so the session continues on the newly named file.
        Dim strFileName As String = fIO.SaveAsFiles()
        If Not strFileName = "" Then
            fIO.OpenFiles(strFileName)
        End If


    End Sub
#End Region

#Region "-- キー変更 --"
    Private Sub ChagekeyToolStripBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangekeyToolStripBtn.Click
        ' CInt(True) is -1 in Visual Basic, so a checked button shows display string 35 and an
        ' unchecked one shows 36.
        ChangekeyToolStripBtn.Text = fMessage.StringDisplay(CInt(ChangekeyToolStripBtn.Checked) + 36)

    End Sub
#End Region

End Class
