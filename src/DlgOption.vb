''' <summary>
''' Options dialog that loads the language choices, eight voice-range limits, startup flags and
''' creator text from User, lets them be edited, and writes them back to User and My.Settings on OK.
''' Load tags the eight range controls 0 to 7 so that one shared handler can copy each edit into
''' aryRange, the buffer that OK commits. Checking rbtScore shows Score's ranges read-only and stops
''' that copying, so the buffer keeps the user's own set. Two change flags let OK show a notice
''' after a language or range edit.
''' </summary>
Public Class DlgOption
    ''' <summary>
    ''' Set by cmbDisplay's handler and cleared again at the end of Load, because Load's own
    ''' SelectedIndex assignment also raises that handler.
    ''' </summary>
    Dim DisplayChanged As Boolean
    ''' <summary>
    ''' Set by any range value change, including btnReset and the score values loaded by rbtScore.
    ''' </summary>
    Dim nudChanged As Boolean
    ''' <summary>
    ''' Eight slots, 0 to 7, in the order AltH, AltL, BasH, BasL, SopH, SopL, TnrH, TnrL, matching
    ''' the Tag values given in Load.
    ''' </summary>
    Dim aryRange(7) As Integer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim str As String
        If DisplayChanged Then
            MessageBox.Show(fMessage.StringWord(318), fMessage.StringDisplay(3), MessageBoxButtons.OK)
        End If
        User.LanguageDisplay = cmbDisplay.SelectedIndex
        User.LanguageMusical = cmbMusical.SelectedIndex
        ' Ranges are committed from the buffer, not the controls, so in score mode the saved
        ' values are still the user's own.
        User.RangeAltH = aryRange(0)
        User.RangeAltL = aryRange(1)
        User.RangeBasH = aryRange(2)
        User.RangeBasL = aryRange(3)
        User.RangeSopH = aryRange(4)
        User.RangeSopL = aryRange(5)
        User.RangeTnrH = aryRange(6)
        User.RangeTnrL = aryRange(7)
        ' A checked Boolean converts to -1, so checked gives (-1+1)*-1 = 0 and unchecked gives
        ' (0+1)*-1 = -1; the stored flag is the inverse of the box.
        User.NoStartUp = (chkStartform.Checked + 1) * -1
        User.NoHowToDisplay = (chkHowTo.Checked + 1) * -1
        User.ReadOnlySave = chkReadOnly.Checked
        User.Copyright = txtCreator.Text
        ' Multiplying by -1 turns a -1 flag into "1" and 0 into "0"; these three characters
        ' replace the first three of CheckValue, and Substring(3) requires CheckValue to be at
        ' least three characters long.
        str = CStr(User.NoStartUp * (-1)) & _
                  CStr(User.FileOpened * (-1)) & _
                  CStr(User.NoHowToDisplay * (-1)) & _
                  My.Settings.CheckValue.Substring(3)
        My.Settings.CheckValue = str
        If nudChanged Then
            MessageBox.Show(fMessage.StringWord(319), fMessage.StringWord(28), MessageBoxButtons.OK)
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DlgOption_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' cmbDisplay gets one fewer item than cmbMusical, so the stored indexes must be within
        ' each list's item count or setting SelectedIndex throws.
        cmbDisplay.Items.Add(fMessage.StringDisplay(1))
        cmbMusical.Items.Add(fMessage.StringDisplay(0))
        cmbMusical.Items.Add(fMessage.StringDisplay(1))
        If User.Language = enumLanguage.Japanese Then
            cmbDisplay.Items.Add(fMessage.StringDisplay(2))
            cmbMusical.Items.Add(fMessage.StringDisplay(2))
        End If
        cmbDisplay.SelectedIndex = User.LanguageDisplay
        cmbMusical.SelectedIndex = User.LanguageMusical
        ' The tags are the aryRange indexes that nudBasLow_ValueChanged reads from sender.
        nudAltHigh.Tag = 0
        nudAltLow.Tag = 1
        nudBasHigh.Tag = 2
        nudBasLow.Tag = 3
        nudSopHigh.Tag = 4
        nudSopLow.Tag = 5
        nudTnrHigh.Tag = 6
        nudTnrLow.Tag = 7
        ' The buffer is filled before any control value is set, so whichever mode is chosen below
        ' starts from the stored user ranges.
        aryRange(0) = User.RangeAltH
        aryRange(1) = User.RangeAltL
        aryRange(2) = User.RangeBasH
        aryRange(3) = User.RangeBasL
        aryRange(4) = User.RangeSopH
        aryRange(5) = User.RangeSopL
        aryRange(6) = User.RangeTnrH
        aryRange(7) = User.RangeTnrL
        ' A score with bars opens in score mode; otherwise user mode is forced and the controls
        ' get User's values, which the shared handler copies back into the same slots.
        If Score.Bars > 0 Then
            rbtScore.Enabled = True
            rbtScore.Checked = True
        Else
            rbtScore.Enabled = False
            rbtUser.Checked = True
            nudAltHigh.Value = User.RangeAltH
            nudAltLow.Value = User.RangeAltL
            nudBasHigh.Value = User.RangeBasH
            nudBasLow.Value = User.RangeBasL
            nudSopHigh.Value = User.RangeSopH
            nudSopLow.Value = User.RangeSopL
            nudTnrHigh.Value = User.RangeTnrH
            nudTnrLow.Value = User.RangeTnrL
        End If
        ' When the main form's New button is hidden, range editing and the creator text are turned
        ' off.
        If frmBase.ToolStripbtnNew.Visible = False Then
            grpVoiceRange.Enabled = False
            grpCreator.Visible = False
        End If
        ' Reverse of the OK mapping: 0 gives -1, which is True, and -1 gives 0, which is False.
        chkStartform.Checked = (User.NoStartUp + 1) * -1
        chkReadOnly.Checked = User.ReadOnlySave
        If My.Application.Info.ProductName = "DeskTopHarmony2" Then
            If User.Language = enumLanguage.Japanese Then
                chkHowTo.Checked = (User.NoHowToDisplay + 1) * -1
                chkHowTo.Visible = True
            End If
            chkReadOnly.Visible = False
        End If
        txtCreator.Text = User.Copyright
        With fMessage
            Me.Text = .StringDisplay(3)
            GrpLanguage.Text = .StringDisplay(4)
            grpVoiceRange.Text = .StringDisplay(5)
            lblMusical.Text = .StringDisplay(6)
            lblDisplay.Text = .StringDisplay(7)
            lblBass.Text = .StringDisplay(8)
            lblTenor.Text = .StringDisplay(9)
            lblAlto.Text = .StringDisplay(10)
            lblSoprano.Text = .StringDisplay(11)
            lblLow.Text = .StringDisplay(12)
            lblHigh.Text = .StringDisplay(13)
            btnReset.Text = .StringDisplay(14)
            Cancel_Button.Text = .StringDisplay(15)
            chkStartform.Text = .StringWord(418)
            chkHowTo.Text = .StringWord(458)
            Cancel_Button.Text = .StringWord(27)
            chkReadOnly.Text = .StringWord(466)
            grpCreator.Text = .StringDisplay(65)
            tpPreset.Text = .StringDisplay(79)
            tpRange.Text = .StringDisplay(5)
        End With
        ' Cleared last, since the control setup above raises both change handlers.
        nudChanged = False
        DisplayChanged = False
    End Sub

    Private Sub cmbDisplay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDisplay.SelectedIndexChanged
        DisplayChanged = True
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ' In user mode these defaults reach the buffer through the shared handler; in score mode
        ' they only change what is shown and are not saved.
        nudAltHigh.Value = 74
        nudAltLow.Value = 55
        nudBasHigh.Value = 62
        nudBasLow.Value = 41
        nudSopHigh.Value = 81
        nudSopLow.Value = 60
        nudTnrHigh.Value = 69
        nudTnrLow.Value = 48
    End Sub

    ''' <summary>
    ''' Shares its eight events with nudBasLow_ValueChanged; this one only records that a change
    ''' happened.
    ''' </summary>
    Private Sub nudSopLow_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudAltHigh.ValueChanged, nudAltLow.ValueChanged, nudTnrHigh.ValueChanged, nudTnrLow.ValueChanged, nudSopHigh.ValueChanged, nudSopLow.ValueChanged, nudBasHigh.ValueChanged, nudBasLow.ValueChanged
        nudChanged = True
    End Sub

    Private Sub chkHowTo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHowTo.CheckedChanged
        ' Together with chkStartform's handler, this keeps chkHowTo checked only while
        ' chkStartform is checked.
        If chkHowTo.Checked Then
            chkStartform.Checked = True
        End If
    End Sub

    Private Sub chkStartform_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartform.CheckedChanged
        If Not chkStartform.Checked Then
            chkHowTo.Checked = False
        End If
    End Sub

    Private Sub rbtScore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtScore.CheckedChanged
        ' Score's ranges are shown and locked; because rbtUser is not checked, the shared handler
        ' leaves the buffer alone.
        If rbtScore.Checked Then
            nudAltHigh.Value = Score.RangeAltH
            nudAltLow.Value = Score.RangeAltL
            nudBasHigh.Value = Score.RangeBasH
            nudBasLow.Value = Score.RangeBasL
            nudSopHigh.Value = Score.RangeSopH
            nudSopLow.Value = Score.RangeSopL
            nudTnrHigh.Value = Score.RangeTnrH
            nudTnrLow.Value = Score.RangeTnrL

            nudAltHigh.Enabled = False
            nudAltLow.Enabled = False
            nudBasHigh.Enabled = False
            nudBasLow.Enabled = False
            nudSopHigh.Enabled = False
            nudSopLow.Enabled = False
            nudTnrHigh.Enabled = False
            nudTnrLow.Enabled = False
        Else
            ' Leaving score mode while a score exists shows a notice, then the controls are
            ' unlocked and reloaded from the buffer, which still holds the user's values.
            If Score.Bars > 0 Then
                MessageBox.Show(fMessage.StringWord(475), fMessage.StringDisplay(3), MessageBoxButtons.OK)
            End If
            nudAltHigh.Enabled = True
            nudAltLow.Enabled = True
            nudBasHigh.Enabled = True
            nudBasLow.Enabled = True
            nudSopHigh.Enabled = True
            nudSopLow.Enabled = True
            nudTnrHigh.Enabled = True
            nudTnrLow.Enabled = True
            nudAltHigh.Value = aryRange(0)
            nudAltLow.Value = aryRange(1)
            nudBasHigh.Value = aryRange(2)
            nudBasLow.Value = aryRange(3)
            nudSopHigh.Value = aryRange(4)
            nudSopLow.Value = aryRange(5)
            nudTnrHigh.Value = aryRange(6)
            nudTnrLow.Value = aryRange(7)
        End If
    End Sub

    Private Sub nudBasLow_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudAltHigh.ValueChanged, nudAltLow.ValueChanged, nudTnrHigh.ValueChanged, nudTnrLow.ValueChanged, nudSopHigh.ValueChanged, nudSopLow.ValueChanged, nudBasHigh.ValueChanged, nudBasLow.ValueChanged
        If rbtUser.Checked Then
            ' sender is late-bound through Tag; for example nudBasLow has Tag 3, so its value goes
            ' to aryRange(3), the BasL slot.
            aryRange(sender.tag) = sender.value
        End If
    End Sub
End Class
