''' <summary>
''' Plays the score through the Windows MIDI output and drives the playback panel. Play_Music
''' flattens colNotes into ArrayPitch, a table of areas by four voices in which a positive value
''' starts a note, 0 keeps a tied note sounding and -1 is silence. It then saves the position
''' labels' colours, computes msecTempo and starts TimerPlay. TimerPlay_Tick advances PlayArea one
''' area per tempo interval, ends and starts notes, highlights the current position label and
''' scrolls it into view. Pause_Music, ReStart_Music, Stop_Music and Reset share PlayArea, PosColor,
''' OnNote and colPosColor. midi_set must open the device at load before any message is sent, and
''' midi_end closes it on dispose.
''' </summary>
Public Class frmControl
  Const MMSYSERR_NOERROR = 0

  ''' <summary>
  ''' Handle filled by midiOutOpen in midi_set; every midi_* message goes to it until midi_end
  ''' closes it.
  ''' </summary>
  Private hMidiOut As Integer
  ''' <summary>
  ''' 1-based area the next TimerPlay tick will play; 0 means idle, which Play_Music and Pause_Music
  ''' test to choose between a fresh start and a resume.
  ''' </summary>
  Private PlayArea As Integer
  ''' <summary>
  ''' Number of areas to play, trimmed in Play_Music so trailing all-silent areas are skipped.
  ''' </summary>
  Private AreaCount As Integer
  ''' <summary>
  ''' Pitch last started by each voice 1 to 4, so the next tick can send its note-off; 0 after a
  ''' rest.
  ''' </summary>
  Private OnNote(4) As Short
  ''' <summary>
  ''' Original background of the label now highlighted, put back when the highlight moves on.
  ''' </summary>
  Private PosColor As Color
  Private PlayColor As Color = Color.BlueViolet
  Private Switch As Short

  ''' <summary>
  ''' Background colours of labels 1 to AreaCount, saved by Play_Music; Reset and ReStart_Music
  ''' restore the labels from it.
  ''' </summary>
  Public colPosColor As New Collection

  Private DefHeight As Integer = 42
  ''' <summary>
  ''' DatStart is when the last step played, msecTempo the milliseconds per area, and StartFlag
  ''' False makes the next tick step at once.
  ''' </summary>
  Private DatStart As Date
  Private msecTempo As Integer
  Private StartFlag As Boolean

  ''' <summary>
  ''' 1 where a voice is soloed, indexed by the solo button's Tag (1 to 4).
  ''' </summary>
  Public ArraySolo(4) As Short

  ''' <summary>
  ''' dwMsg packs the status byte in the low byte, then the first and second data bytes above it.
  ''' </summary>
  Public Declare Auto Function midiOutShortMsg Lib "winmm.dll" _
  (ByVal hMidiout As Integer, ByVal dwMsg As UInteger) As UInteger

  Public Declare Auto Function midiOutGetNumDevs Lib "winmm.dll" () As Integer

  Public Declare Auto Function midiOutOpen Lib "winmm.dll" _
  (ByRef hmo As UInteger, ByVal iDeviceIO As Integer, ByVal dwCallback As Integer, _
  ByVal dwCallbackInstance As Integer, ByVal dwFlags As Integer) As UInteger

  Public Declare Auto Function midiOutReset Lib "winmm.dll" _
  (ByVal hMidiOut As Integer) As Integer

  Public Declare Auto Function midiOutClose Lib "winmm.dll" _
(ByVal hMidiout As UInteger) As Integer

  ''' <summary>
  ''' TimerPlay.Enabled is the playing state; while paused the timer is stopped, so this calls
  ''' Play_Music, which resumes because PlayArea is above 0.
  ''' </summary>
  Public Sub PlayStop_Music()
    If TimerPlay.Enabled = True Then
      Call Stop_Music()
    Else
      Call Play_Music(StartPlayArea)
    End If
  End Sub

  ''' <summary>
  ''' Preview of one note at velocity 80, ending the previous one first; any other combination,
  ''' including PitchNumber 0, sends note-off for all 128 notes.
  ''' </summary>
  Public Sub PlayOne(ByVal PitchNumber As Short, ByVal PrePitchNumber As Short)
    Dim n As Integer
    If PitchNumber > 0 And PrePitchNumber = 0 Then
      Call midi_on(PitchNumber, 80)
    ElseIf PitchNumber > 0 And PrePitchNumber > 0 Then
      Call midi_off(PrePitchNumber)
      Call midi_on(PitchNumber, 80)
    Else
      '無音符の場合、全てのノートをOFFにする
      For n = 0 To 127
        Call midi_off(n)
      Next
    End If
  End Sub

  ''' <summary>
  ''' Three passes build the playback table: gather notes per area, convert durations to per-area
  ''' codes, then trim trailing silence. A nonzero PlayArea means a pause, so this resumes instead.
  ''' </summary>
  Public Sub Play_Music(ByVal StartArea As Integer)
    With Score
      If IsLicense = False Then
        MessageBox.Show(fMessage.StringWord(338), fMessage.StringDisplay(20), MessageBoxButtons.OK)
      ElseIf colNotes.Count > 0 Then
        If PlayArea > 0 Then
          ReStart_Music()
          Exit Sub
        End If
        fIndicator.lblPlay.Visible = True

        '全エリア数
        AreaCount = .Bars * .TimeSignature_Upper * .Resolution
        ReDim ArrayPitch(AreaCount, 4)

        Dim ArrayDur(AreaCount, 4) As Single
        '-----------------------------------------
        'ｴﾘｱ単位にPitch tie 音符の値をセット
        For i As Integer = 1 To colNotes.Count
          With CType(colNotes(i), clsNotes)
            If .Enabled(i) And .Voice(i) > 0 Then
              ' A tied continuation adds its length to the nearest earlier area of the same voice
              ' that has a duration, so the whole tie sounds as one note.
              If .TieIndexPre(i) > 0 Then
                '先行tieが継続する高さと長さを更新
                For k As Integer = .Area(i) - 1 To 1 Step -1
                  If ArrayDur(k, .Voice(i)) > 0 Then
                    ArrayDur(k, .Voice(i)) += .Duration(i)
                    Exit For
                  End If
                Next
              Else
                '該当ｴﾘｱにPitchをセット
                ArrayPitch(.Area(i), .Voice(i)) = .PitchNumber(i)
                ArrayDur(.Area(i), .Voice(i)) = .Duration(i)
              End If
            End If
          End With
        Next
        '-----------------------------------------
        'ｴﾘｱ単位から音源単位に変換
        Dim ArrayDurVoice(4) As Single
        ' Length of one area in the Duration units. Example: lower 4, resolution 2 gives 1/8. A
        ' note of 1/4 starting in area 5 leaves 1/8 after area 5, becomes 0 (keep sounding) in
        ' area 6 and -1 in area 7.
        Dim ValueBeat As Single = 1 / (.TimeSignature_Lower * .Resolution)
        Dim NoPitch_Cnt As Short
        Dim NoPitch As Short
        For j As Integer = 1 To AreaCount
          NoPitch_Cnt = 0
          For v As Integer = 1 To 4
            If ArrayPitch(j, v) > 0 Then
              ArrayDurVoice(v) = ArrayDur(j, v)
              ArrayDurVoice(v) -= ValueBeat
            ElseIf ArrayDurVoice(v) > 0 Then
              '先行継続音調中の場合、tie音は継続するが、タイ開始音符でなく一連のTieの後の音符の場合
              ArrayPitch(j, v) = 0
              ArrayDurVoice(v) -= ValueBeat
            Else
              ArrayPitch(j, v) = -1
              NoPitch_Cnt += 1
            End If
          Next

          '休符が4つ以上続く休符の最初のエリア
          If NoPitch_Cnt = 4 And NoPitch = 0 Then
            NoPitch = j
          ElseIf NoPitch_Cnt < 4 Then
            NoPitch = 0
          End If
        Next

        If NoPitch > 0 Then AreaCount = NoPitch - 1

        '音符エリアの背景色を保存
        colPosColor.Clear()
        ' Saved anew on each fresh play, because the labels' colours can change between plays.
        For i As Integer = 1 To AreaCount
          With CType(collblPos(i), Label)
            colPosColor.Add(.BackColor, i)
          End With
        Next
        '-----------------------------------------
        '再生間隔(msec)を求める
        msecTempo = 1000 * (60 / trbTempo.Value) * (1 / Score.Resolution)

        '再生開始ｴﾘｱ
        PlayArea = StartArea

        ' The timer only polls; steps happen when elapsed time reaches msecTempo, and StartFlag
        ' False makes the first tick play at once.
        TimerPlay.Interval = 1

        '再生開始時刻を保存
        DatStart = Now
        TimerPlay.Enabled = True
      End If
    End With
  End Sub

  ''' <summary>
  ''' Silences every note, stops both timers and resets, so the next play starts from StartPlayArea.
  ''' </summary>
  Public Sub Stop_Music()

    For i As Integer = 0 To 127
      Call midi_off(i)
    Next

    TimerPlay.Enabled = False
    TimerIndicator.Enabled = False
    Call Reset()
  End Sub

  Public Sub Pause_Music()
    ' Pausing silences and stops the timer, and blinks the label last highlighted (PlayArea - 1,
    ' since PlayArea already points past it). Otherwise a paused position is resumed.
    If TimerPlay.Enabled = True Then
      For i As Integer = 0 To 127
        Call midi_off(i)
      Next

      TimerPlay.Stop()
      StartFlag = False
      '再生エリアの色を戻す
      If PlayArea > 1 Then
        With CType(collblPos(PlayArea - 1), Label)
          .BackColor = PosColor
        End With
      End If
      fIndicator.lblPlay.Text = "Pause"
      TimerIndicator.Interval = 250
      TimerIndicator.Start()
    Else
      If PlayArea > 0 Then
        ReStart_Music()
      End If
    End If
  End Sub

  Private Sub ReStart_Music()
    '最後の一時停止地点から再開
    PlayArea -= 1
    TimerIndicator.Stop()

    fIndicator.lblPlay.Text = "Play"

    '色が毎回変わる為
    For j As Integer = 1 To colPosColor.Count
      With CType(collblPos(j), Label)
        .BackColor = colPosColor(j)
      End With
    Next
    ' The first step after the restart gives the preceding area back PosColor.
    If PlayArea > 1 Then PosColor = colPosColor(PlayArea - 1)

    TimerPlay.Start()
  End Sub

  ''' <summary>
  ''' Returns 1 once device -1 (the MIDI mapper) is open, and 0 if no output device exists or the
  ''' open fails.
  ''' </summary>
  Private Function midi_set() As Integer
    Dim ReturnValue As UInteger
    Dim nmd As Integer

    nmd = midiOutGetNumDevs()

    If nmd = 0 Then
      MessageBox.Show(fMessage.StringWord(211))
      Return 0
    End If

    ReturnValue = midiOutOpen(hMidiOut, -1, 0, 0, 0)

    If ReturnValue <> 0 Then
      MessageBox.Show(fMessage.StringWord(212))
      Return 0
    End If

    Return 1
  End Function

  Private Sub midi_end()
    Dim iReturnValue As UInteger

    'hMidiOutで指定されたデバイスがコントロール用のものならば、
    '成功の時TRUEである「０」が返ります。
    iReturnValue = midiOutReset(hMidiOut)
    iReturnValue = midiOutClose(hMidiOut)
  End Sub

  Private Sub midi_ProgramChange(ByVal ProgramNumber As Short)
    Dim wk_message As UInteger

    ' Program change on channel 1. Example: program 25 gives &HC0 + &H1900 = &H19C0.
    wk_message = &HC0 + ProgramNumber * &H100
    midiOutShortMsg(hMidiOut, wk_message)
  End Sub

  Private Sub midi_on(ByVal note As Integer, ByVal Velocity As Integer)
    Dim wk_message As UInteger

    'Noteコマンドセット
    wk_message = &H90 + note * &H100 + Velocity * &H10000
    midiOutShortMsg(hMidiOut, wk_message)
  End Sub

  Private Sub midi_off(ByVal note As Integer)
    Dim wk_message As UInteger

    '音符解除(0)
    wk_message = &H80 + note * &H100
    midiOutShortMsg(hMidiOut, wk_message)
  End Sub

  Private Sub frmControl_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    '終了
    midi_end()
  End Sub

  Private Sub frmControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Me.Left = 0
    Me.Top = 0
    Me.Width = fBase.SplitContainer1.Panel2.Width - 50
    ' The closed height is 42 at the designer's scale (6 x 12); it follows the controls' scale
    ' here, in an even number of pixels, as the open height (200) does in btnOpen_Click.
    DefHeight = 2 * CInt(21 * CurrentAutoScaleDimensions.Height / 12)
    Me.Height = DefHeight

    ' Loading continues without a device, so later MIDI messages go to whatever hMidiOut holds.
    If midi_set() = 0 Then
      MessageBox.Show(fMessage.StringWord(210))
    End If

    '初期値
    trbTempo.Value = 120
    lblTempo.Text = "BPM=" & trbTempo.Value
    TimerIndicator.Interval = 500
    ' The combo's change handler sets nudProgramChange to 0, whose own handler sends a program
    ' change only if that value actually changes.
    cmbInst.SelectedIndex = 0

    ' Default start area that PlayStop_Music passes to Play_Music.
    StartPlayArea = 1

    With fMessage
      Label1.Text = .StringWord(24)
      Label2.Text = .StringWord(25)
      Label3.Text = .StringWord(30)

      '既に表示されている場合、反映されない
      ToolTip1.SetToolTip(btnOpen, .StringWord(22))
      ToolTip1.SetToolTip(lblBars, .StringWord(5))
      ToolTip1.SetToolTip(lblBeat, .StringWord(6))
      ToolTip1.SetToolTip(trbTempo, .StringWord(24))
      ToolTip1.SetToolTip(cmbInst, .StringWord(25))
      ToolTip1.SetToolTip(nudProgramChange, .StringWord(328))
      ToolTip1.SetToolTip(btnSolo1, .StringWord(104))
      ToolTip1.SetToolTip(btnSolo2, .StringWord(105))
      ToolTip1.SetToolTip(btnSolo3, .StringWord(106))
      ToolTip1.SetToolTip(btnSolo4, .StringWord(107))
    End With

  End Sub

  Private Sub trbTempo_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbTempo.Scroll
    lblTempo.Text = "BPM=" & trbTempo.Value
    Score.Tempo = trbTempo.Value
    ' Recomputed here so a tempo change applies from the next step even during playback.
    msecTempo = 1000 * (60 / trbTempo.Value) * (1 / Score.Resolution)
    fMain.Select()
  End Sub

  Private Sub TimerPlay_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerPlay.Tick
    Dim span As TimeSpan = Now() - DatStart
    ' Only the seconds and milliseconds parts are counted; each step resets DatStart, so the span
    ' is one step long.
    Dim msec As Integer = span.Milliseconds + (span.Seconds * 1000)

    If msec >= msecTempo Or StartFlag = False Then
      Dim Velocity As Short
      Dim PosLabel As Label
      Dim maxY As Integer = 271

      DatStart = Now
      StartFlag = True

      ' Past the last area: silence everything, give the last highlighted label its colour back
      ' and return to idle.
      If PlayArea > AreaCount Then
        TimerPlay.Enabled = False
        For i As Integer = 0 To 127
          Call midi_off(i)
        Next

        '最後の色を元に戻す
        PosLabel = CType(collblPos(PlayArea - 1), Label)
        PosLabel.BackColor = PosColor

        Call Reset()
        Exit Sub
      ElseIf PlayArea > 1 Then
        '最後の色を元に戻す
        PosLabel = CType(collblPos(PlayArea - 1), Label)
        PosLabel.BackColor = PosColor

        ' A new note or a rest ends the voice's previous note; code 0 (a held tie) leaves it
        ' sounding.
        For j As Integer = 1 To 4
          If ArrayPitch(PlayArea, j) <> 0 Then
            Call midi_off(OnNote(j))
          End If
        Next
      End If

      '１小節の再生
      For i As Integer = 1 To 4
        ' Outer voices 1 and 4 play louder than 2 and 3. While the solo indicator shows, only
        ' soloed voices start notes.
        If i = 1 Or i = 4 Then
          Velocity = 100
        Else
          Velocity = 85
        End If
        If ArrayPitch(PlayArea, i) > 0 Then
          If ArraySolo(i) = 1 Or fIndicator.lblSolo.Visible = False Then
            Call midi_on(ArrayPitch(PlayArea, i), Velocity)
            OnNote(i) = ArrayPitch(PlayArea, i)
          End If
        ElseIf ArrayPitch(PlayArea, i) < 0 Then
          OnNote(i) = 0
        End If
      Next

      '再生エリアの背景色を今の色に保存(以前の色に保存されるのを防ぐ)
      If PlayArea > 1 Then
        With CType(collblPos(PlayArea - 1), Label)
          .BackColor = PosColor
        End With
      End If
      PosLabel = CType(collblPos(PlayArea), Label)
      PosColor = PosLabel.BackColor
      PosLabel.BackColor = PlayColor

      '小節、拍を表示
      lblBars.Text = (PlayArea - 1) \ Score.TimeSignature_Upper + 1
      lblBeat.Text = (PlayArea - 1) Mod Score.TimeSignature_Upper + 1

      ' If the label lies past the form's width, scroll to the rightmost label within one form
      ' width to the right of it, so a stretch ahead shows; Score.AreaCount covers every label,
      ' not only the trimmed range.
      If PosLabel.Location.X + fMain.picScore.Location.X > fMain.Width Then
        Dim PosLabelLeft As Label = CType(collblPos(1), Label)

        'フォームをはみ出している場合
        For i As Integer = 1 To Score.AreaCount
          With CType(collblPos(i), Label)
            If .Location.X > PosLabel.Location.X And .Location.X - PosLabel.Location.X < fMain.Width And .Location.X > PosLabelLeft.Location.X Then
              PosLabelLeft = CType(collblPos(i), Label)
            End If
          End With
        Next

        fMain.ScrollControlIntoView(PosLabelLeft)
      ElseIf PosLabel.Location.X < fMain.Width Then
        fMain.ScrollControlIntoView(PosLabel)
      End If

      If PosLabel.Location.Y + maxY > fMain.Height Then
        'フォームをはみ出している場合
        Dim ChordLabel As ChordLabel

        ' When the label is too low, the area's chord label is scrolled into view instead.
        ChordLabel = CType(colChordLabel(PlayArea), ChordLabel)
        fMain.ScrollControlIntoView(ChordLabel)
      ElseIf PosLabel.Location.Y < fMain.Height Then
        fMain.ScrollControlIntoView(PosLabel)
      End If

      PlayArea += 1

    End If
  End Sub

  Private Sub nupProgramChange_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudProgramChange.ValueChanged
    ' Program numbers come in groups of 8 per combo entry. Example: program 25 selects entry 3.
    midi_ProgramChange(nudProgramChange.Value)
    Score.Instruments = nudProgramChange.Value
    cmbInst.SelectedIndex = nudProgramChange.Value \ 8
    fMain.Select()
  End Sub

  Private Sub TimerIndicator_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerIndicator.Tick
    Dim Pos As Label

    ' PlayArea points one past the paused area, so PlayArea - 1 is the label that blinks between
    ' PlayColor and its saved colour.
    Pos = CType(collblPos(PlayArea - 1), Label)
    If Switch = 0 Then
      Pos.BackColor = PlayColor
      Switch = 1
    Else
      Pos.BackColor = PosColor
      Switch = 0
    End If
  End Sub

  ''' <summary>
  ''' Restores the saved colours and clears OnNote. PlayArea 0 marks idle and StartFlag False makes
  ''' the next start step at once.
  ''' </summary>
  Private Sub Reset()
    Dim i As Integer

    For i = 1 To colPosColor.Count
      With CType(collblPos(i), Label)
        .BackColor = colPosColor(i)
      End With
    Next

    For i = 1 To 4
      OnNote(i) = 0
    Next

    PlayArea = 0
    lblBars.Text = 0
    lblBeat.Text = 0
    fIndicator.lblPlay.Visible = False
    fIndicator.lblPlay.Text = "Play"
    StartFlag = False
  End Sub

  Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
    ' Toggles the panel between its collapsed height and its open height; nothing happens while
    ' the score has no bars.
    If Score.Bars > 0 Then
      With Me
        If .Height <= DefHeight Then
          '非表示
          pnlTempo.Visible = False
          pnlInstruments.Visible = False
          pnlSolo.Visible = False

          ' Each 2-pixel step grows this form and moves fIO down and shrinks it by 2. Both this
          ' loop (from DefHeight to 200 at the designer's scale) and the collapse loop run the
          ' same number of steps, so fIO returns to its place.
          For n1 As Integer = DefHeight To 2 * CInt(100 * CurrentAutoScaleDimensions.Height / 12) Step 2
            .Height = n1
            With fIO
              .Top = .Top + 2
              .Height = .Height - 2
              .pnlBase.Height = .pnlBase.Height - 2
            End With
          Next
          pnlTempo.Visible = True
          pnlInstruments.Visible = True
          pnlSolo.Visible = True
          ToolTip1.SetToolTip(btnOpen, fMessage.StringWord(23))
        Else
          For n1 As Integer = .Height To DefHeight Step -2
            .Height = n1
            With fIO
              .Top = .Top - 2
              .Height = .Height + 2
              .pnlBase.Height = .pnlBase.Height + 2
            End With
          Next
          ToolTip1.SetToolTip(btnOpen, fMessage.StringWord(22))
        End If
      End With
    End If

    fMain.Select()
  End Sub

  ''' <summary>
  ''' Shared by the four solo buttons; each Tag (1 to 4) indexes ArraySolo. The indicator stays
  ''' visible while any voice is soloed, and TimerPlay_Tick checks it.
  ''' </summary>
  Private Sub btnSolo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSolo1.Click, btnSolo2.Click, btnSolo3.Click, btnSolo4.Click
    Dim btn As Button
    Dim Solo As Short

    btn = CType(sender, Button)

    With btn
      If ArraySolo(.Tag) = 0 Then
        .BackColor = Color.LightGoldenrodYellow
        ArraySolo(.Tag) = 1
        If fIndicator.lblSolo.Visible = False Then
          fIndicator.lblSolo.Visible = True
        End If
      Else
        .BackColor = Color.DarkKhaki
        ArraySolo(.Tag) = 0
        For i As Integer = 1 To 4
          If ArraySolo(i) = 1 Then
            Solo += 1
          End If
        Next

        If Solo = 0 Then
          fIndicator.lblSolo.Visible = False
        End If
      End If
    End With

    fMain.Select()
  End Sub

  Private Sub cmbInst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInst.SelectedIndexChanged
    ' Example: entry 3 sets program 24, which nudProgramChange_ValueChanged then sends.
    nudProgramChange.Value = cmbInst.SelectedIndex * 8
    fMain.Select()
  End Sub

End Class
