''' <summary>
''' Start-up guide. VerCheck shows it after the start-up checks unless both NoStartUp and
''' NoHowToDisplay are set, and the How to use button shows it too.
''' </summary>
Public Class frmStart

    Private Sub frmStart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With fMessage
            Me.Text = .StringDisplay(56)        'Start-up guide
            btnNavi.Text = .StringDisplay(23)   'Quick Menu
            btnOpen.Text = .StringWord(57)      'Open
            btnHelp.Text = .StringDisplay(57)   'Help
            chkNoStart.Text = .StringWord(414)  'Do not show this next time
            btnClose.Text = .StringDisplay(21)  'Close
        End With
        chkNoStart.Checked = User.NoStartUp
    End Sub

    Private Sub btnNavi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNavi.Click
        Dim fNavi As New frmNavi
        fNavi.ShowDialog(Me)
        Me.Close()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        fIO.OpenFiles()
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Help > Contents of the main window opens the help file of the edition.
        frmBase.ContentsCToolStripMenuItem.PerformClick()
    End Sub

    Private Sub chkNoStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoStart.CheckedChanged
        ' VerCheck skips the guide only when both flags are set, and the how-to box of the Options
        ' shows only in Japanese, so in English this box sets both. SaveConfig writes them to
        ' User2.cfg on exit, and they take effect at the next start.
        User.NoStartUp = chkNoStart.Checked
        If User.Language = enumLanguage.English Then
            User.NoHowToDisplay = chkNoStart.Checked
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
