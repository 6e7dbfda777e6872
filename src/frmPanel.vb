' Shows a small pop-up menu of actions for the note at CurNoteIndex and applies the one the user
' clicks. On load it reads the note's voice and builds a stack of labels above the label lblClose,
' each carrying its action in Tag. All the labels share the same hover, leave and click handlers.
' The click handler dispatches on Tag to the tie, delete, voice or sharp/flat routines, which draw
' onto fMain.picScore, then clears IsfPanel, closes and gives focus back to fMain.
Imports System.Windows.Forms
Public Class frmPanel

    ''' <summary>
    ''' Set in Load from cNote.Voice: a positive value selects the melody menu, and zero or a
    ''' negative value selects the accompaniment menu.
    ''' </summary>
    Dim Voice As Int16 : 'このフォームの表示する声部を記憶
    Private cIndex As Int32
    Private c2Index As Int32
    Private fNote As New Font("mfont3", 42)

    Private Sub lblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.Click

        Dim CurIndex As Int32 = CurNoteIndex
        Dim chNote As String = cNote.NotesName(CurIndex)
        Dim pic As New PictureBox

        Dim NoteInBar, NoteInNextBar As Int32
        Dim NoteArea As Int32 = cNote(CurIndex)

        pic = fMain.picScore : 'プロパティにアクセスしてアップする財産をここに代入する

        ' Accompaniment voices arrive negative, so the magnitude picks the target voice: for Voice
        ' -2 the "1" tag gives FixVoice(3) and the "2" tag gives FixVoice(4).
        Voice = System.Math.Abs(Voice)

        '和音の一部をタイ和音に変更しようとしているとき
        With cNote
            ' The clicked label's Tag selects the action; "Close" matches no branch, so that label
            ' only closes the panel.
            If sender.Tag = "Combine" Then

                NoteInBar = Combine_Note(CurIndex, 0)
                NoteInNextBar = Combine_Note(CurIndex, 1)

                ' When both combine candidates exist, the first one (NoteInBar) is used.
                If NoteInBar > 0 Then
                    Tie.Load(CurIndex, NoteInBar, pic)
                ElseIf NoteInNextBar > 0 Then
                    Tie.Load(CurIndex, NoteInNextBar, pic)
                End If

                '2014/03/30  追加
                'タイ和音の一部をタイ解除しようとしてるとき
            ElseIf sender.Tag = "Divide" Then
                ' Tie.Delete receives the note's TieIndex rather than the note index itself.
                Tie.Delete(.TieIndex(CurIndex), pic)
                '2013/08/08
                '表示中の音符を削除
            ElseIf sender.Tag = "Delete" Then
                Note.Delete(CurIndex, pic)
            ElseIf sender.Tag = "2" Then
                Note.FixVoice(Voice * 2, CurIndex, True)
            ElseIf sender.Tag = "1" Then
                Note.FixVoice(Voice * 2 - 1, CurIndex, True)
            ElseIf sender.Tag = "#" Then
                ' HalfNote returns the raised name (direction 1), which is passed on to
                ' HalfInterval; Load offers this label only when that name is non-empty.
                cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurIndex, 1, NoteArea), CurIndex, 1)
            ElseIf sender.Tag = "b" Then
                cSharpFlat.HalfInterval(cSharpFlat.HalfNote(CurIndex, -1, NoteArea), CurIndex, -1)
            End If
        End With
        ' Cleared here, matching the True that is set at the end of Load.
        IsfPanel = False
        Me.Close()
        fMain.Select()

    End Sub

    Private Sub lblClose_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.MouseEnter
        sender.Cursor = Cursors.Hand
        sender.BackColor = Color.Aquamarine
    End Sub

    Private Sub lblClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.MouseLeave
        sender.Cursor = Cursors.Default
        sender.BackColor = Color.Transparent
    End Sub

    '
    '   @@@@@@@@@@@@@@@@@@@@@@@@@@
    '   @@@@@@@@ - PANEL - @@@@@@@@
    '   @@@@@@@@@@@@@@@@@@@@@@@@@@
    '

    Private Sub frmPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim Ary1(0 To 4) As String
        Dim SignName As String
        Dim Ary2(0 To 4) As String
        Dim CurIndex As Int32
        Dim aMax As Int16 = 1
        Dim i As Int16

        CurIndex = CurNoteIndex
        ' Slot 0 always describes lblClose and slot 1 the Delete action. The melody branch can
        ' raise aMax to at most 4 (flat, sharp, and one of Combine or Divide), which fits the
        ' five-slot arrays.
        Ary1(1) = fMessage.StringWord(102)
        Ary1(0) = fMessage.StringWord(103)
        Ary2(0) = "Close"
        Ary2(1) = "Delete"

        aMax = 1

        With cNote
            'メロディの場合 ON MELODY
            Voice = .Voice(CurIndex)
            Dim NoteArea As Int32 = cNote(CurIndex)
            If Voice > 0 Then
                SignName = cSharpFlat.HalfNote(CurIndex, -1, NoteArea)
                'b
                If SignName <> "" Then
                    aMax = aMax + 1
                    Ary1(aMax) = "b"
                    Ary2(aMax) = "b"
                End If
                '#
                SignName = cSharpFlat.HalfNote(CurIndex, 1, NoteArea)
                If SignName <> "" Then
                    aMax = aMax + 1
                    Ary1(aMax) = "#"
                    Ary2(aMax) = "#"
                End If
                '和音の場合は分割 in chord case
                If Combine_Note(CurIndex, 0) > 0 Or Combine_Note(CurIndex, 1) > 0 Then
                    aMax = aMax + 1
                    Ary1(aMax) = fMessage.StringWord(108)
                    Ary2(aMax) = "Combine"
                Else
                    'タイ和音の一部でわないときは追加
                    'when in tied note
                    If .TieIndex(CurIndex) > 0 Then
                        aMax = aMax + 1
                        Ary1(aMax) = fMessage.StringWord(109)
                        Ary2(aMax) = "Divide"
                    End If
                End If

            Else
                '伴奏の場合 ON ACCOMPANIMENT
                '
                '声部の選択肢を追加
                aMax = aMax + 2
                ' aMax is now 3, and slots 2 and 3 get the voice-change tags; their texts are
                ' filled only when the voice's magnitude is 1 or 2.
                Ary2(2) = "1"
                Ary2(3) = "2"
                If System.Math.Abs(Voice) = 1 Then
                    Ary1(3) = fMessage.StringWord(105)
                    Ary1(2) = fMessage.StringWord(104)
                ElseIf System.Math.Abs(Voice) = 2 Then
                    Ary1(3) = fMessage.StringWord(107)
                    Ary1(2) = fMessage.StringWord(106)
                End If
            End If

            Dim lbl As Label
            With lbl

                For i = 1 To aMax
                    lbl = New Label
                    With lbl

                        .Parent = Me
                        .Height = lblClose.Height
                        .Width = lblClose.Width
                        .Left = 10
                        ' Item aMax sits at the top (Top 2) and item 1 sits just above lblClose.
                        ' For example, with aMax 3, items 1 to 3 sit at Tops 42, 22 and 2,
                        ' lblClose at 62, and the form height is 84.
                        .Top = (2 + 20 * aMax) - (20 * i)
                        .TextAlign = ContentAlignment.MiddleCenter
                        .BorderStyle = BorderStyle.FixedSingle
                        .Text = Ary1(i)
                        .Tag = Ary2(i)

                        AddHandler lbl.MouseLeave, AddressOf lblClose_MouseLeave
                        ' On these generated labels the highlight is wired to MouseHover, not
                        ' MouseEnter, so it appears only after the pointer rests on the label.
                        AddHandler lbl.MouseHover, AddressOf lblClose_MouseEnter
                        ' Every generated label reuses lblClose_Click, which reads the label's Tag
                        ' to choose the action.
                        AddHandler lbl.MouseClick, AddressOf lblClose_Click

                    End With
                Next

                With lblClose

                    .Text = Ary1(0)
                    .Tag = Ary2(0)
                    .Top = 2 + 20 * aMax

                    '親Formの高さ
                    Me.Height = (.Top) + 22

                End With

            End With
        End With

        IsfPanel = True
    End Sub

    ''' <summary>
    ''' Clicking away from the panel closes it without running any action.
    ''' </summary>
    Private Sub frmPanel_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Close()

    End Sub


End Class
