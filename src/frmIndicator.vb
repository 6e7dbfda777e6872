Option Strict Off
Option Explicit On

''' <summary>
''' Side panel with three heights: 42 collapsed, 200 with score details, 600 with per-note debug
''' data. The buttons below step between them.
''' </summary>
Public Class frmIndicator
	''' <summary>
	''' The collapsed height: 42 at the designer's scale (AutoScaleDimensions 6 x 12), which
	''' frmIndicator_Load turns to the scale of the controls for the font here, as it does the width,
	''' in an even number of pixels, as btnOpen_Click does the open height (200), so that the
	''' 2-pixel steps end on it.
	''' </summary>
	Private DefHeight As Integer = 42
    ''' <summary>
    ''' Index must be a valid index into cNote's per-note data. It is passed ByRef but never changed
    ''' here.
    ''' </summary>
    Public Sub Display(ByRef Index As Integer)
        With cNote
            LArea.Text = "Area=" & .Area(Index)
            LBar.Text = "Bar=" & .Bar(Index)
            LDot.Text = "Dot=" & .Dot(Index)
            LFixedVoice.Text = "Fixed=" & .FixedVoice(Index)
            LLayer.Text = "Layer=" & .Layer(Index)
            LLocationX.Text = "X=" & .LocationX(Index)
            LLocationY.Text = "Y=" & .LocationY(Index)
            LLoched.Text = "Lock=" & .Locked(Index)
            LNotesName.Text = "NotName=" & .NotesName(Index)
            LPitchNumber.Text = "PitchN=" & .PitchNumber(Index)
            LPosition.Text = "Posi=" & .Position(Index)
            LSlide.Text = "Slde=" & .Slide(Index)
            LSteps.Text = "Step=" & .Steps(Index)
            LTag.Text = "Tag=" & .Tag(Index)
            LTieIndex.Text = "Tie=" & .TieIndex(Index)
            LTieIndexPre.Text = "TiPre=" & .TieIndexPre(Index)
            LVoice.Text = "Voice=" & .Voice(Index)
            LDuration.Text = "Dur=" & .Duration(Index)
            LLinkItem.Text = "LnkItm=" & .LinkItem(Index)
            lblLinkOther.Text = "LnkOthr=" & .LinkOther(Index)
        End With
        ' Shows the size of the whole colNotes collection, not anything about the note at Index.
        LNotesCount.Text = "ColCount=" & colNotes.Count
    End Sub
    Public Sub Display(ByVal Name As String, ByVal Path As String, _
    ByVal Parent As String)
        LFName.Text = Name
        LFParent.Text = "Parent=" & Parent
        LFPath.Text = "Path=" & Path
    End Sub
    Private Sub frmIndicator_Load(sender As Object, e As EventArgs) _
    Handles MyBase.Load
        DefHeight = 2 * CInt(21 * CurrentAutoScaleDimensions.Height / 12)
        With Me
            .Top = 0
            .Left = 0
            .Height = DefHeight
            .Width = 180 * CurrentAutoScaleDimensions.Width / 6
            .AutoScroll = False
        End With
        ' Setting Value raises ValueChanged, which writes the same value back to User.Language.
        ' nudLanguage allows only 0 or 1; any other value throws.
        nudLanguage.Value = User.Language
        With fMessage
            Label1.Text = .StringWord(8)        '"Title"
            Label2.Text = .StringWord(9)        '"Bars"
            Label3.Text = .StringWord(13)       '"Exercises"
            If My.Application.Info.ProductName = "DeskTopHarmony2" Then
                Label4.Text = .StringDisplay(66)
            Else
                Label4.Text = .StringDisplay(65)
            End If
            Label7.Text = .StringWord(29)       '"Path"
            ToolTip1.SetToolTip(btnOpen, .StringWord(22))   '"Pull down panel"
            lblSample.Text = .StringDisplay(32) '"Sample"
            lblCKey.Text = .StringDisplay(33)   '"Chord key"
        End With
    End Sub
    Private Sub nudLanguage_ValueChanged(sender As Object, e As EventArgs) _
    Handles nudLanguage.ValueChanged
        ' sender.value is late bound (Option Strict Off), and the Decimal is converted to
        ' User.Language's type.
        User.Language = sender.value
    End Sub
    ''' <summary>
    ''' Key counts sharps when positive and flats when negative, with 0 for C major or A minor. For
    ''' example, major Key 1 gives 8 (G), and minor Key -1 gives 9 (D minor). Major accepts -7..10
    ''' and minor -10..7. Anything else returns "".
    ''' </summary>
    Public Function KeyString(ByVal Key As Short, ByVal IsMinor As Boolean) As String
        KeyString = ""
        If IsMinor = True Then
            Select Case (Key + 10)
                Case 17
                    KeyString = "ais  A#m  嬰イ短調 "       '"A sharp minor"
                Case 16
                    KeyString = "dis  D#m  嬰ニ短調 "       '"D sharp minor"
                Case 15
                    KeyString = "gis  G#m  嬰ト短調 "       '"G sharp minor"
                Case 14
                    KeyString = "cis  C#m  嬰ハ短調 "       '"C sharp minor"
                Case 13
                    KeyString = "fis  F#m  嬰へ短調 "       '"F sharp minor"
                Case 12
                    KeyString = "h    Bm   ロ短調  "   '"B minor"
                Case 11
                    KeyString = "e    Em   ホ短調  "   '"E minor"
                Case 10
                    KeyString = "a    Am   イ短調  "   '"A minor"
                Case 9
                    KeyString = "d    Dm   ニ短調  "   '"D minor"
                Case 8
                    KeyString = "g    Gm   ト短調  "   '"G minor"
                Case 7
                    KeyString = "c    Cm   ハ短調  "   '"C minor"
                Case 6
                    KeyString = "f    Fm   ヘ短調  "   '"F minor"
                Case 5
                    KeyString = "b    Bbm  変ロ短調 "       '"B flat minor"
                Case 4
                    KeyString = "es   Ebm  変ホ短調 "       '"E flat minor"
                Case 3
                    KeyString = "as   Abm  変イ短調 "       '"A flat minor"
                Case 2
                    KeyString = "des  Dbm  変ニ短調 "       '"D flat minor"
                Case 1
                    KeyString = "ges  Gbm  変ト短調 "       '"G flat minor"
                Case 0
                    KeyString = "ces  Cbm  変ハ短調 "       '"C flat minor"
            End Select
        Else
            Select Case (Key + 7)
                Case 17
                    KeyString = "Ais  A#   嬰イ長調 "        '"A sharp"
                Case 16
                    KeyString = "Dis  D#   嬰ニ長調 "        '"D sharp"
                Case 15
                    KeyString = "Gis  G#   嬰ト長調 "        '"G sharp"
                Case 14
                    KeyString = "Cis  C#   嬰ハ長調 "        '"C sharp"
                Case 13
                    KeyString = "Fis  F#   嬰ヘ長調 "        '"F sharp"
                Case 12
                    KeyString = "H    B    ロ長調  " '"B"
                Case 11
                    KeyString = "E    E    ホ長調  " '"E"
                Case 10
                    KeyString = "A    A    イ長調  " '"A"
                Case 9
                    KeyString = "D    D    ニ長調  " '"D"
                Case 8
                    KeyString = "G    G    ト長調  " '"G"
                Case 7
                    KeyString = "C    C    ハ長調  " '"C"
                Case 6
                    KeyString = "F    F    ヘ長調  " '"F"
                Case 5
                    KeyString = "B    Bb   変ロ長調 "  '"B flat"
                Case 4
                    KeyString = "Es   Eb   変ホ長調 "  '"E flat"
                Case 3
                    KeyString = "As   Ab   変イ長調 "  '"A flat"
                Case 2
                    KeyString = "Des  Db   変ニ長調 "  '"D flat"
                Case 1
                    KeyString = "Ges  Gb   変ト長調 "  '"G flat"
                Case 0
                    KeyString = "Ces  Cb   変ハ長調 "  '"C flat"
            End Select
        End If
    End Function
    Private Sub frmIndicator_Resize(sender As Object, e As EventArgs) _
    Handles Me.Resize
        ' Keeps the panel filling the form while the height steps.
        pnlIndicator.Height = Me.Height
    End Sub
    Private Sub lblVoice_Click(sender As Object, e As EventArgs) Handles lblVoice.Click
        frmBase.FinishKeyPress()
    End Sub
    Private Sub btnOpen_Click(sender As System.Object, e As System.EventArgs) _
    Handles btnOpen.Click
        Dim H As Integer
        ' With no bars the panel does not move, but focus still returns to fMain.
        If Score.Bars > 0 Then
            With Me
                ' Any height at or below DefHeight counts as closed.
                If .Height <= DefHeight Then
                    ' pnlInfo reappears only after the full height is reached.
                    pnlInfo.Visible = False
                    ' Each 2 px of growth moves fChord down 2 px and shrinks it 2 px, from DefHeight
                    ' to the open height (200 at the designer's scale). Closing reverses the same
                    ' number of steps, so the step sizes must match.
                    For H = DefHeight To 2 * CInt(100 * CurrentAutoScaleDimensions.Height / 12) Step 2
                        .Height = H
                        fChord.Top = fChord.Top + 2
                        fChord.Height = fChord.Height - 2
                    Next
                    ToolTip1.SetToolTip(btnOpen, fMessage.StringWord(23)) 'Close panel
                    pnlInfo.Visible = True
                Else
                    For H = .Height To DefHeight Step -2
                        .Height = H
                        fChord.Top = fChord.Top - 2
                        fChord.Height = fChord.Height + 2
                    Next
                    ToolTip1.SetToolTip(btnOpen, fMessage.StringWord(22))   'Pull down panel
                End If
            End With
        End If
        ' Hands keyboard focus back to the main window after either toggle.
        fMain.Select()
    End Sub
    Private Sub btnMore_Click(sender As System.Object, e As System.EventArgs) _
    Handles btnMore.Click
        Dim H As Integer
        With Me
            ' Each loop starts one step away from the current height, so fChord moves exactly as
            ' far as the height changes and a later close with btnOpen brings it back.
            If .Height < 600 Then
                fpnHide.Visible = False
                For H = .Height + 2 To 600 Step 2
                    .Height = H
                    fChord.Top = fChord.Top + 2
                    fChord.Height = fChord.Height - 2
                Next
                fpnHide.Visible = True
            Else
                For H = .Height - 2 To 200 Step -2
                    .Height = H
                    fChord.Top = fChord.Top - 2
                    fChord.Height = fChord.Height + 2
                Next
            End If
        End With
        fMain.Select()
    End Sub
    Private Sub btnReset_Click(sender As System.Object, e As System.EventArgs) _
    Handles btnReset.Click
        ' Clears every stored licence key, entry and date for all three editions.
        With My.Settings
            .Vol1STDLicense = ""
            .Vol1PROLicense = ""
            .Vol1EXLicense = ""
            .Vol1EXLiDate = Nothing
            .Vol1EXEntry = ""
            .Vol1PROEntry = ""
            .Vol1PROLiDate = Nothing
            .Vol1STDEntry = ""
        End With
    End Sub
    Private Sub txtLicense_TextChanged(sender As Object, e As EventArgs) _
    Handles txtLicense.TextChanged
        ' Runs on every keystroke, so Score.ID tracks partial input.
        Score.ID = txtLicense.Text
    End Sub
    Private Sub txtLocalLisence_TextChanged(sender As Object, e As EventArgs) _
    Handles txtLocalLisence.TextChanged
        User.TextID = txtLocalLisence.Text
    End Sub

End Class
