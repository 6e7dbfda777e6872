' Handles the notes of a score with voices 1 to 4. It hit-tests notes, works out each note's voice
' and name code, and draws into the off-screen bitmap behind flagGraphics. It also handles mouse
' drags, layering and deletion. colNotes holds every note and is read through cNote; colTNotes
' with colTNotesIndex caches the current bar as SetCurrentNote rebuilds it; mClickIndex and the
' UnDo values carry a drag from MouseDown to MouseUp. After a change, Note_PreSet rebuilds the
' name, PasteAfter offsets a clashing neighbour, PreNotesChange refreshes the previous note of
' that voice and Note_Erase repaints the region.
Option Explicit On

Public Class Notes2
    Private Const nPointWidth As Short = 20
    Private Const nPointHeight As Short = 15
    ''' <summary>
    ''' Vertical offset in pixels added to every glyph this class draws, heads and dots alike, so
    ''' all painters share one baseline correction.
    ''' </summary>
    Private Const NoteAdjustY As Single = 2
    Private fNote As Font     ' ノート記号用フォント

    Public Sub New()
        ' One font instance serves all glyph drawing here: note heads in Note_PaintFlag,
        ' Note_Paint and Note_Paste, and dots in Dot_Paint. If the named family is not installed,
        ' the Font constructor falls back to a default family rather than failing, and the glyphs
        ' then draw as ordinary letters.
        fNote = New Font("mfont3", 42)
    End Sub

    '音符Index使用
    '  カーソル位置の音符インデックスを返す
    '  キーはX座標、Y座標
    Public Function GetIndex(ByVal X As Single, ByVal Y As Single) As Integer

        Dim nRetIndex As Integer
        Dim i As Integer

        ' Scans every note slot and keeps the NoteIndex of the last enabled note whose stored
        ' location lies strictly within 10 pixels horizontally and 7 vertically of the point; 0
        ' means nothing was hit. Example: a note at (100, 50) is hit from (108, 55) but not from
        ' (110, 50), since 10 is not less than 10. With no Exit For, the highest matching slot
        ' wins when notes overlap.
        For i = 1 To colNotes.Count
            With (cNote)
                If .Enabled(i) Then
                    If X - .LocationX(i) < 10 And .LocationX(i) - X < 10 And _
                        Y - .LocationY(i) < 7 And .LocationY(i) - Y < 7 Then
                        nRetIndex = .NoteIndex(i)
                    End If
                End If
            End With
        Next i

        Return nRetIndex

    End Function

    '譜面上の音符のVoiceを求める関数
    '  Indexの  座標から求める
    Public Function GetVoice(ByVal Index As Integer) As Short
        '  戻り値     Short   1:テナー声部 2:バス声部
        '                     3:ソプラノ声部 4:アルト声部
        '  Index      Integer 判定したい音符のインデックス
        '  ※   エラー:-1
        '  ※ソプラノ・アルトとテナー・バスの重なり分については
        '       前の音符とVoiceを合わせる(ソプラノ・アルト:バス･テナー）

        Dim sNoteArea As Short
        Dim sNotePitch As Short
        ' sNoteArea holds the note's default value, which Load sets from NotesArea. Comparing it
        ' with cn(i) below means only notes in the same area count as overlapping. Position 35 and
        ' up is the upper staff; anything lower takes the lower branch, which only looks at notes
        ' at position 28 or below.
        sNoteArea = CShort(cNote(Index))
        sNotePitch = cNote.PitchNumber(Index)
        Dim sPosition As Short = cNote.Position(Index)
        ' The staff is chosen by Position alone, 35 and up being the upper one, and pitch range
        ' tests come next. Results are 3 or 4 on the upper staff and 1 or 2 on the lower. A
        ' negative value means nothing decided it: -2 on the upper staff, -1 on the lower. A
        ' previously fixed voice may replace a negative result at the end.
        If sPosition >= 35 Then
            '音符がソプラノ・アルトである場合
            If sNotePitch > Score.RangeAltH Then
                'アルトの範囲を超えている場合
                GetVoice = 4
            ElseIf sNotePitch < Score.RangeSopL Then
                'ソプラノの範囲を下回っている場合
                GetVoice = 3
            Else
                'アルトとソプラノの範囲内の場合
                Dim i As Integer
                ' Looks for another enabled, placed note in the same area on the upper staff. With
                ' no Exit For, the last matching slot decides. A higher neighbour makes this note
                ' 3 and a lower one makes it 4. On an equal position the neighbour's voice is
                ' mirrored, and an unvoiced neighbour gives 3.
                For i = 1 To colNotes.Count
                    Dim cn As clsNotes = CType(colNotes(i), clsNotes)
                    With cn
                        If .Enabled(i) And Not .NoteIndex(i) = Index And .Position(i) > 0 Then
                            If cn(i) = sNoteArea And .Position(i) >= 35 Then
                                If .Position(i) > sPosition Then
                                    GetVoice = 3
                                ElseIf .Position(i) < sPosition Then
                                    GetVoice = 4
                                ElseIf .Voice(i) > 0 Then
                                    ' The expression reduces to 7 minus the neighbour's voice, so
                                    ' a neighbour in voice 3 yields 4 and one in voice 4 yields 3.
                                    GetVoice = CShort(.Voice(i) - ((.Voice(i) * 2) - 7))
                                    '.Voice(i) = 1  - ((1 * 2) - 7) = 4
                                    '.Voice(i) = 2  - ((2 * 2) - 7) = 3
                                Else
                                    GetVoice = 3
                                End If
                            End If
                        End If
                    End With
                Next i

            End If

            ' Reached only on the upper staff: 0 here means neither a range test nor any neighbour
            ' set a voice, so -2 marks an undecided upper-staff note, and the later -1 test leaves
            ' it alone.
            If GetVoice = 0 Then GetVoice = -2
            'どの音符とも重なっていない場合

        ElseIf sNotePitch < Score.RangeTnrL Then
            'テナーの範囲を下回っている場合
            GetVoice = 1

        ElseIf sNotePitch > Score.RangeBasH Then
            'バスの範囲を超えている場合
            GetVoice = 2

        Else
            'テナーとバスの範囲内の場合
            Dim i As Integer
            ' Same neighbour search for the lower staff, limited to neighbours at position 28 or
            ' below. A higher neighbour gives 1 and a lower one 2; equal positions mirror the
            ' neighbour's voice, and an unvoiced neighbour gives 1.
            For i = 1 To colNotes.Count
                Dim cn As clsNotes = CType(colNotes(i), clsNotes)
                With cn
                    If .Enabled(i) And Not .NoteIndex(i) = Index And .Position(i) > 0 Then
                        If cn(i) = sNoteArea And .Position(i) <= 28 Then
                            If .Position(i) > sPosition Then
                                GetVoice = 1
                            ElseIf .Position(i) < sPosition Then
                                GetVoice = 2
                            ElseIf .Voice(i) > 0 Then
                                ' Reduces to 3 minus the neighbour's voice, so 1 becomes 2 and 2
                                ' becomes 1.
                                GetVoice = CShort(.Voice(i) - ((.Voice(i) * 2) - 3))
                                '.Voice(i) = 1  - ((1 * 2) - 3) = 2
                                '.Voice(i) = 2  - ((2 * 2) - 3) = 1
                            Else
                                GetVoice = 1
                            End If
                        End If
                    End If
                End With
            Next i

        End If

        ' Lower-staff notes that nothing decided end up as -1.
        If GetVoice = 0 Then GetVoice = -1
        'どの音符とも重なっていない場合
        'テナー・ソプラノ側のエラーは"-1"とする

        'Short型では四捨五入が行われるため切捨てを付加
        With cNote
            ' A fixed voice survives only when the result is negative and names the same staff.
            ' (Voice + 1) \ 2 maps voices 1 and 2 to 1 and voices 3 and 4 to 2, matching -1 and
            ' -2. Example: fixed voice 4 with result -2 gives 5 \ 2 = 2, so 4 is returned; with -1
            ' the fix is cleared instead. A positive result always clears the fix, so GetVoice
            ' writes FixedVoice as a side effect.
            If .FixedVoice(Index) = True Then
                If GetVoice < 0 Then
                    If (.Voice(Index) + 1) \ 2 <> Math.Abs(GetVoice) Then
                        .FixedVoice(Index) = False
                    Else
                        GetVoice = .Voice(Index)
                    End If
                Else
                    .FixedVoice(Index) = False
                End If
            End If
        End With

        Return GetVoice

    End Function

    '譜面上の音符の名前を求める関数
    '  Indexの形式・  座標・Voiceから求める
    Public Function GetNoteName(ByVal Index As Integer) As String
        '  戻り値     String 音符名の文字列（例：e41）
        '  Index      Integer 判定したい音符のインデックス

        Dim nArea As Integer = cNote(Index)
        ' GetVoice is called for its value and also updates FixedVoice for this note, as described
        ' there.
        Dim nVoice As Short = GetVoice(Index)
        ' Voice whose length is copied. In Visual Basic CInt of True is -1 and of False is 0, so
        ' if IsBase returns True the formula gives 0 * 3 + 1 = 1, otherwise 1 * 3 + 1 = 4.
        Dim nSerchBase As Short = CShort((CInt(Score.IsBase(nArea)) + 1) * 3 + 1)
        'Voiceの検索範囲の設定
        Dim i As Short
        Dim sNoteCount As Short = CShort(colNotes.Count)
        Dim cn As clsNotes

        Dim fDuration As Single
        ' Takes the duration of the first enabled note in the same area whose voice equals the
        ' search voice; i serves both as loop counter and as slot number for the indexed
        ' properties.
        For i = 1 To sNoteCount
            cn = CType(colNotes.Item(i), clsNotes)
            With (cn)
                If (.Enabled(i) And cn(i) = nArea And .Voice(i) = nSerchBase) Then
                    '同じ譜表の音符で楽譜上の間隔の同じものがあった場合
                    fDuration = .Duration(i)
                    Exit For
                End If
            End With
        Next i

        ' With no such note, the default is one beat of the lower time-signature number, for
        ' example 0.25 when it is 4.
        If fDuration = 0 Then fDuration = CSng(1 / Score.TimeSignature_Lower)

        Dim nLengthType As Short        '実際の音符の付点の数
        Dim nLengthDot As Short         '音符の付点の数
        Dim vTypeBasic As Single        '調べている音符のタイプ
        Dim nTypeBasic As Short         '調べている音符のタイプのindex
        Dim nTypeDotted As Short        '実際の音符のタイプのindex
        Dim nDecimalLength As Integer   '実際の音符のタイプ（少数）
        Dim nDecimalDotted As Integer   '調べている音符のタイプ（少数）

        '音符の長さから実際の音符のタイプをDurationより推測する
        vTypeBasic = 2    '演算用(全音符)
        nLengthDot = 0
        ' Tries plain, dotted and double-dotted lengths against fDuration by exact Single
        ' equality. With no dot the base halves from 2 to 1, 0.5, 0.25, 0.125 and 0.0625 for types
        ' 1 to 5. With one dot the base is 4 - 1 = 3, giving 1.5, 0.75, 0.375, 0.1875 and 0.09375.
        ' With two it is 3.5, giving 1.75, 0.875 and so on. A match stores the type in nTypeDotted
        ' and the dot count in nLengthType.
        Do
            If nLengthDot > 0 Then
                vTypeBasic = CSng(4 - (1 / nLengthDot))
            End If
            nTypeBasic = 1
            Do
                vTypeBasic /= 2
                If vTypeBasic = fDuration Then
                    nLengthType = nLengthDot
                    nTypeDotted = nTypeBasic
                    Exit Do
                End If
                nTypeBasic += 1
            Loop Until nTypeBasic > 5
            If nTypeDotted > 0 Then
                Exit Do
            End If
            nLengthDot += 1
        Loop Until nLengthDot > 2

        ' Lengths that are no exact binary fraction are compared after scaling by 10000 and
        ' rounding to Integer, so 0.3333 becomes 3333.
        nDecimalLength = CInt(fDuration * 10000)
        ' Fallback for triplet lengths. Starting from 0.6666 and halving gives 0.3333 for type 2,
        ' then 0.16665, 0.083325 and 0.0416625 for types 3 to 5, each scaled and rounded before
        ' comparing. nLengthType is not touched here, so the dot digit of such a note stays 0.
        If nTypeDotted = 0 Then
            'Durationがおかしいものは三連符と判断して再度検索
            vTypeBasic = 0.6666
            nTypeBasic = 2
            Do
                vTypeBasic /= 2
                nDecimalDotted = CInt(vTypeBasic * 10000)
                If nDecimalDotted = nDecimalLength Then
                    nTypeDotted = nTypeBasic
                    nLengthDot = 3
                    Exit Do
                End If
                nTypeBasic += 1
            Loop Until nTypeBasic > 5
        End If


        '実際の音符のタイプから符号を組み立てる
        Select Case nTypeDotted - 1
            ' nTypeDotted 1 to 5 become w, h, q, e and x, and 0 (no match) falls to Case Else as
            ' W. The finished code is letter, voice + 2, dot count, then CStr(fDuration). Example:
            ' voice 3 with 0.25 gives Q500.25, and voice 2 with 0.375 (one dot, type 3) gives
            ' q410.375. The voice digit stays a single character only for voices -2 to 7, which
            ' Note_PreSet relies on.
            Case 0
                GetNoteName = "w"
            Case 1
                GetNoteName = "h"
            Case 2
                GetNoteName = "q"
            Case 3
                GetNoteName = "e"
            Case 4
                GetNoteName = "x"
            Case Else
                GetNoteName = "W"
                nLengthDot = 1
        End Select

        'nTypeDotted  =  1  (全音符以外)  and  nVoice  =  3 (小文字)
        If nTypeDotted <> 1 And nVoice Mod 2 = 1 Then
            ' Odd positive voices (1 and 3) take upper case except for type 1. In Visual Basic -1
            ' Mod 2 is -1, so negative voices skip this and reach the next test, which turns any
            ' voice below 1 into W.
            GetNoteName = GetNoteName.ToUpper
            'GetVoice  <  1  (小文字)
        ElseIf nVoice < 1 Then
            GetNoteName = "W"
        End If

        '実際の音符のタイプから符号全体を組み立てる
        GetNoteName = GetNoteName & CStr(nVoice + 2) & _
            CStr(CInt(nLengthType)) & CStr(fDuration)

    End Function

    '譜面上の音符の名前を求める関数
    '  Indexの形式・  座標・Voiceから求める
    Public Function GetNoteName(ByVal Index As Integer, ByVal Voice As Short) As String
        '  戻り値     String 音符名の文字列（例：e41）
        '  Index      Integer 判定したい音符のインデックス

        '音符のDurationよりTypeとDotを検索
        Dim nLengthType As Short        '実際の音符の付点の数
        Dim nLengthDot As Short         '音符の付点の数
        Dim vTypeBasic As Single        '調べている音符のタイプ
        Dim nTypeBasic As Short         '調べている音符のタイプのindex
        Dim nTypeDotted As Short        '実際の音符のタイプのindex
        Dim nDecimalLength As Integer   '実際の音符のタイプ（少数）
        Dim nDecimalDotted As Integer   '調べている音符のタイプ（少数）
        Dim fDuration As Single

        'Voice設定がない場合
        If Voice = 0 Then
            ' A Voice of 0 means none was supplied, so GetVoice decides it; the result may be
            ' negative and the call may clear FixedVoice.
            Voice = GetVoice(Index)
        End If
        ' Unlike the one-argument overload, the length here is measured by GetDuration, from this
        ' note to the next note of the same voice in its bar or to the bar end.
        fDuration = GetDuration(Index, Voice)

        ' Repeats the plain, dotted and triplet searches with the same tables as the other
        ' overload until a type is found. Only the exercise branch below can feed in a new
        ' duration and go round again.
        Do

            '音符の長さから実際の音符のタイプをDurationより推測する
            vTypeBasic = 2    '演算用(全音符)
            nLengthDot = 0
            Do
                If nLengthDot > 0 Then
                    vTypeBasic = CSng(4 - (1 / nLengthDot))
                End If
                nTypeBasic = 1
                Do
                    vTypeBasic /= 2
                    If vTypeBasic = fDuration Then
                        nLengthType = nLengthDot
                        nTypeDotted = nTypeBasic
                        Exit Do
                    End If
                    nTypeBasic += 1
                Loop Until nTypeBasic > 5
                If nTypeDotted > 0 Then
                    Exit Do
                End If
                nLengthDot += 1
            Loop Until nLengthDot > 2

            nDecimalLength = CInt(fDuration * 10000)
            If nTypeDotted = 0 Then
                'Durationがおかしいものは三連符と判断して再度検索
                vTypeBasic = 0.6666
                nTypeBasic = 2
                Do
                    vTypeBasic /= 2
                    nDecimalDotted = CInt(vTypeBasic * 10000)
                    If nDecimalDotted = nDecimalLength Then
                        nTypeDotted = nTypeBasic
                        nLengthDot = 3
                        Exit Do
                    End If
                    nTypeBasic += 1
                Loop Until nTypeBasic > 5
            End If

            '問題用の楽譜の音符の場合（網羅していないので）
            If nTypeDotted = 0 Then
                ' When no table fits and the score is an exercise, the duration is borrowed from
                ' another enabled note in the same area. Its voice must be 1 if IsBase returns
                ' True (-1 + 4 - 2) or 4 otherwise (0 + 4 + 0), and its duration must differ; then
                ' the search retries. Reaching the last cache entry without a borrow sets
                ' nTypeDotted to 10, which ends the loop and gives W.
                If Score.IsExercises Then
                    Dim i As Integer
                    Dim iIndex As Integer
                    Dim nArea As Integer
                    Dim cn As clsNotes = Nothing
                    For i = 1 To colTNotes.Count
                        ' SetCurrentNote fills colTNotes and colTNotesIndex in step, so item i of
                        ' one pairs with item i of the other.
                        iIndex = CInt(colTNotesIndex.Item(i))
                        cn = CType(colTNotes.Item(i), clsNotes)
                        nArea = cNote(Index)
                        With cn
                            If cn(iIndex) = nArea And .Enabled(iIndex) And Not _
                                      .NoteIndex(iIndex) = Index And .Voice(iIndex) = _
                                    CInt(Score.IsBase(nArea)) + 4 + CInt(Score.IsBase(nArea)) * 2 Then
                                'LowBaseの変化
                                If Not .Duration(iIndex) = fDuration Then
                                    fDuration = .Duration(iIndex)
                                    Exit For
                                End If
                            End If
                        End With
                        If i = colTNotes.Count Then nTypeDotted = 10
                    Next i
                Else
                    ' Outside exercise scores an unmatched length leaves nTypeDotted at 0 and the
                    ' letter becomes W.
                    Exit Do
                End If
            End If
        Loop While nTypeDotted = 0

        '実際の音符のタイプから符号を組み立てる
        Select Case nTypeDotted - 1
            ' Same mapping as the other overload; the exercise value 10 gives 9 here and lands in
            ' Case Else.
            Case 0
                GetNoteName = "w"
            Case 1
                GetNoteName = "h"
            Case 2
                GetNoteName = "q"
            Case 3
                GetNoteName = "e"
            Case 4
                GetNoteName = "x"
            Case Else
                GetNoteName = "W"
                nLengthDot = 1
        End Select

        'nTypeDotted  =  1  (全音符以外)  and  nVoice  =  3 (小文字)
        If nTypeDotted <> 1 And Voice Mod 2 = 1 Then
            ' The case rule and the voice digit use the Voice argument rather than a fresh
            ' GetVoice, so the caller's voice fully decides them.
            GetNoteName = GetNoteName.ToUpper
            'GetVoice  <  1  (小文字)
        ElseIf Voice < 1 Then
            GetNoteName = "W"
        End If

        '実際の音符のタイプから符号全体を組み立てる
        GetNoteName = GetNoteName & CStr(Voice + 2) & _
           CStr(CInt(nLengthType)) & CStr(fDuration)

    End Function

    '----------------------------------------------------
    '　GetNoteName  Prosessing routine area ENDs
    '----------------------------------------------------

    '----------------------------------------------------
    '  Note object area STARTs
    '----------------------------------------------------

    '  音符の色を変更するメソッド
    '   Index, NewColor, Canvas
    Public Sub ChangeNotesColor(ByVal Index As Integer, _
            ByVal Color As Brush, ByVal Canvas As PictureBox)

        ' Disabled notes are left as they are, so deleted slots are never painted back.
        If cNote.Enabled(Index) = False Then
            Exit Sub
        End If

        Dim sMark As String
        Dim x As Single
        Dim y As Single
        ' Paints over the glyph in white and then again in the new colour, both into the
        ' off-screen bitmap through flagGraphics. Nothing reaches the screen until a caller resets
        ' BackgroundImage or invalidates the PictureBox, as SetCurrentNote does.
        x = cNote.LocationX(Index)
        y = cNote.LocationY(Index)
        sMark = cNote.NotesName(Index)

        '古いマークを消す
        Note_PaintFlag(sMark, x, y, Canvas, Brushes.White)
        '新しい色で再描画
        Note_PaintFlag(sMark, x, y, Canvas, Color)

    End Sub

    '音符の変更（コピーペーストの場合は失敗）
    Public Sub SetCurrentNote(ByVal Index As Integer, ByVal BolTempChange As Boolean)

        ' Always works on fMain.picScore, whatever canvas the caller uses.
        Dim Canvas As PictureBox = fMain.picScore

        '前の音符を元の色に戻す
        If CurNoteIndex > 0 Then
            ' The previous current note goes back to black before the new one is coloured, so only
            ' one note shows nColorCurrent.
            ChangeNotesColor(CurNoteIndex, Brushes.Black, Canvas)
        End If

        ' With BolTempChange the bar cache is rebuilt. Every enabled note in the bar of Index goes
        ' into colTNotes, with its NoteIndex at the same position in colTNotesIndex. LayerIndex,
        ' HalfCheck, PreNotesChange and the mouse handlers search only this cache, so it has to be
        ' rebuilt when the current bar changes. Delete passes False partway through and rebuilds
        ' at its end.
        If BolTempChange Then
            colTNotes.Clear()
            colTNotesIndex.Clear()
            Dim i As Integer
            For i = 1 To colNotes.Count
                Dim cn As clsNotes = CType(colNotes.Item(i), clsNotes)
                If cn.Enabled(i) And cn.Bar(i) = cNote.Bar(Index) Then
                    colTNotes.Add(cn)
                    colTNotesIndex.Add(cn.NoteIndex(i))
                End If
            Next i
        End If

        '現在のカーソルの場所をresetする
        CurNoteIndex = Index

        '新しい音符の色を変更する
        'Current Note Color
        ChangeNotesColor(Index, nColorCurrent, Canvas)
        'Score PictureBoxの背景をバックアップより取得する
        Canvas.BackgroundImage = flagScore
        ' The bitmap painted through flagGraphics becomes the background, and the invalidate puts
        ' it on screen.
        Canvas.Invalidate()

    End Sub

    '音符の声部を固定する
    Public Sub FixVoice(ByVal Voice As Short, ByVal Index As Integer)

        With cNote
            ' The letter comes from a name built with the new voice before Voice is stored.
            ' HalfCheck comes after storing Voice because it does nothing for voices of 0 or
            ' below. FixedVoice is set last, and GetVoice later keeps the fix only while the note
            ' stays on the matching staff.
            .NotesName(Index) = Note.GetNoteName(Index, Voice).Substring(0, 1)
            .Voice(Index) = Voice
            HalfCheck(Index)
            .FixedVoice(Index) = True
        End With

    End Sub

    '音符の声部を固定する（青色表示）
    Public Sub FixVoice(ByVal Voice As Short, ByVal Index As Integer, ByVal IsCorrect As Boolean)

        Dim Canvas As PictureBox = fMain.picScore
        ' Negative staff codes from GetVoice become positive here, so -1 and -2 turn into voices 1
        ' and 2.
        Voice = Math.Abs(Voice)

        With cNote
            .NotesName(Index) = Note.GetNoteName(Index, Voice).Substring(0, 1)
            .Voice(Index) = Voice
            ' Erase then paste redraws the region and this note with its new letter.
            ' PreNotesChange then refreshes the previous note of the same voice, whose length is
            ' measured up to this one.
            Note_Erase(Index, False, Canvas)
            Note_Paste(Index)
            HalfCheck(Index)
            PreNotesChange(Index, Voice, Canvas)
            Canvas.Invalidate()
            If IsCorrect Then
                fMain.Correct(Index)
            End If
            .FixedVoice(Index) = True
        End With

    End Sub

    '音符の削除メソッド
    Public Sub Delete(ByVal Index As Integer, ByVal Canvas As PictureBox)

        Dim nBefore As Integer
        ' The voice is read before the note is disabled because PreNotesChange below needs it to
        ' find the previous note of that voice.
        Dim sVoice As Short = cNote.Voice(Index)
        nBefore = MaxNotesIndex

        With cNote

            'Tie（連音符）だった時
            If .TieIndex(Index) > 0 Then
                ' Only one tie is removed: the outgoing one when both exist, otherwise the
                ' incoming one.
                Tie.Delete(.TieIndex(Index), Canvas)
            ElseIf .TieIndexPre(Index) > 0 Then
                Tie.Delete(.TieIndexPre(Index), Canvas)
            End If

            If .LinkItem(Index) > 0 Then
                cSharpFlat.Delete(.LinkItem(Index), Canvas)
            End If

            ' Disabling first keeps this note out of the repaint loops of Note_Erase and out of
            ' GetDuration, so neighbours are measured as if it were gone.
            .Enabled(Index) = False

            '連動している音符も削除する
            If .Layer(Index) > 0 Then
                ' Undoes the offset PasteAfter gave the layered partner by subtracting the
                ' partner's stored Slide, then clears the partner's link. .Layer(Index) still
                ' names the partner throughout because only the partner's fields change.
                .LocationX(.Layer(Index)) -= .Slide(.Layer(Index))
                .Layer(.Layer(Index)) = 0
                .Slide(.Layer(Index)) = 0
            End If

            ' Walks down from the highest index issued so far to the first enabled, unlocked note
            ' and makes it current without rebuilding the bar cache.
            For nBefore = nBefore To 1 Step -1
                If (.Enabled(nBefore)) And (Not .Locked(nBefore)) Then
                    SetCurrentNote(nBefore, False)
                    Exit For
                End If
            Next nBefore

        End With

        '声種の今後の設定
        PreNotesChange(Index, sVoice, Canvas)
        ' PreNotesChange finds this note disabled and re-presets the previous note of the same
        ' voice so its length can grow. Note_Erase then wipes and repaints the note's region: the
        ' tie span, or the bar up to the note.
        Note_Erase(Index, False, Canvas) 'Pics & Virtical Lines

        ' If the note left as current is disabled, for example the deleted note itself when no
        ' other candidate was found, the current index is cleared. Otherwise it is selected again
        ' with the bar cache rebuilt.
        If cNote.Enabled(CurNoteIndex) = False Then CurNoteIndex = 0 Else SetCurrentNote(CurNoteIndex, True)

        SetEdit(True)
        Canvas.Invalidate()
        ' NotesCount drops by one while MaxNotesIndex is not lowered, so indices of deleted notes
        ' stay unused.
        NotesCount -= 1
        fMain.Correct(Index)
        fMain.Select()
    End Sub

    '再描画エリアの指定&譜表配列等の再描画(譜面色設定をしないので変更) ここからHalf
    Public Sub Area_Redraw(ByVal Index As Integer, ByVal Canvas As PictureBox)

        Dim sAreaMinX As Short
        Dim sAreaMaxX As Short

        Dim pPen As Pen = Pens.Black

        Dim sSteps As Integer
        Dim vWidth As Single
        Dim vHeight As Single
        Dim vLeft As Single
        Dim vTop As Single
        Dim vRight As Single
        Dim vRectTop As Single
        Dim vBottom As Single
        Dim sWidthAddS As Integer
        Dim sWidthAddE As Integer
        Dim vPostLeft As Single

        Dim rect As Rectangle

        '以下に透明の場合の処理を設記
        '記号が2つの場合Tie Paintを必ず行い他のmodeで再Paintさせる

        Dim vLeftOther As Single
        Dim vWidthOther As Single

        ' The background fill is light yellow when the PictureBox sits inside a control named
        ' picChord, white otherwise. The routine wipes a rectangle of the off-screen score and
        ' redraws staff lines, bar lines, notes, accidentals and ties inside it. It skips the note
        ' Index itself, so MouseMove can show that note as a drag preview elsewhere.
        If Canvas.Parent.Name = "picChord" Then
            ScoreBrush = Brushes.LightYellow
        Else
            ScoreBrush = Brushes.White
        End If

        Dim nWidth As Short

        Dim x As Single
        Dim y As Single
        x = cNote.LocationX(Index)
        y = cNote.LocationY(Index)

        ' The area is taken from the note's stored location, not its stored area. vHeight spans
        ' from the top to the bottom position of the row, plus 32 pixels above and below.
        sAreaMaxX = CShort(NotesArea(x, y))

        Dim nStep As Integer
        nStep = GetSteps(y)
        vHeight = PositionY(MinPosition, nStep) - PositionY(MaxPosition, nStep) + 64

        Dim sTieEnd As Integer
        Dim sTieStart As Integer
        With cNote
            'Joint Check
            sTieStart = .TieIndexPre(Index)
            sTieEnd = .TieIndex(Index)

            '連音の場合
            If sTieEnd > 0 Or sTieStart > 0 Then

                ' Any tie touching the note is switched off and unlinked from both notes, so
                ' redrawing a tied note breaks its ties. The region spans from the tie's start
                ' note to its end note. When the tie crosses rows (MultiSteps), the first
                ' rectangle runs from its note to the row end at StepWidth + 20 and a second one
                ' covers the other row. sWidthAddE = -1 puts the first rectangle on the row above,
                ' and sWidthAddS = 1 puts the second on the row below it.
                If sTieStart > 0 And sTieEnd = 0 Then
                    'end of Tie
                    Tie.Enabled(sTieStart) = False
                    .TieIndexPre(Index) = 0
                    .TieIndex(Tie.NoteIndex1(sTieStart)) = 0

                    If Tie.MultiSteps(sTieStart) Then
                        vPostLeft = .LocationX(Tie.NoteIndex1(sTieStart))
                        vLeft = vPostLeft - NoteWidth / 2
                        vWidth = StepWidth + 20 - vLeft
                        vLeftOther = .LocationX(Tie.NoteIndex2(sTieStart)) - NoteWidth / 2
                        vWidthOther = .LocationX(Tie.NoteIndex2(sTieStart)) + NoteWidth / 2 - vLeftOther
                        sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                        sAreaMaxX = sAreaMaxX
                        sWidthAddE = -1
                        sWidthAddS = 1
                    Else
                        vLeft = .LocationX(Tie.NoteIndex1(sTieStart)) - NoteWidth / 2
                        vWidth = x + NoteWidth / 2 - vLeft
                        sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                        sAreaMaxX = sAreaMaxX
                    End If

                ElseIf sTieStart > 0 And sTieEnd > 0 Then
                    'start toward end  　始まりから繋がっている
                    Tie.Enabled(sTieStart) = False
                    .TieIndexPre(Index) = 0
                    .TieIndex(Tie.NoteIndex1(sTieStart)) = 0

                    ' A note in the middle of a chain drops both ties; the region then runs from
                    ' the earlier tie's start to the later tie's end.
                    Tie.Enabled(sTieEnd) = False
                    .TieIndex(Index) = 0
                    .TieIndexPre(Tie.NoteIndex2(sTieEnd)) = 0

                    '始点がまたがっていた場合
                    If Tie.MultiSteps(sTieStart) Then
                        vPostLeft = .LocationX(Tie.NoteIndex1(sTieStart))
                        vLeft = vPostLeft - NoteWidth / 2
                        vWidth = StepWidth + 20 - vLeft
                        '終点もまたがっていた場合
                        vLeftOther = .LocationX(Tie.NoteIndex1(sTieEnd)) - NoteWidth / 2
                        vWidthOther = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeftOther
                        sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                        sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                        sWidthAddE = -1
                        sWidthAddS = 1
                    Else
                        '終点のみまたがっていた場合
                        If Tie.MultiSteps(sTieEnd) Then
                            vLeft = .LocationX(Tie.NoteIndex1(sTieStart)) - NoteWidth / 2
                            vWidth = StepWidth + 20 - vLeft
                            vLeftOther = .LocationX(Tie.NoteIndex2(sTieEnd)) - NoteWidth / 2
                            vWidthOther = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeftOther
                            sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                            sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                            sWidthAddS = 1
                        Else
                            'Tieがまたがっていなかった時
                            vLeft = .LocationX(Tie.NoteIndex1(sTieStart)) - NoteWidth / 2
                            vWidth = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeft
                            sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                            sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                        End If
                    End If

                ElseIf sTieStart = 0 And sTieEnd > 0 Then
                    'start toward end  　繋がっているもの
                    Tie.Enabled(sTieEnd) = False
                    .TieIndex(Index) = 0
                    .TieIndexPre(Tie.NoteIndex2(sTieEnd)) = 0

                    If Tie.MultiSteps(sTieEnd) Then
                        vLeft = x - NoteWidth / 2
                        vWidth = StepWidth + 20 - vLeft
                        vLeftOther = .LocationX(Tie.NoteIndex2(sTieEnd)) - NoteWidth / 2
                        vWidthOther = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeftOther
                        sAreaMinX = sAreaMaxX
                        sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                        sWidthAddS = 1
                    Else
                        vLeft = x - NoteWidth / 2
                        vWidth = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeft
                        sAreaMinX = sAreaMaxX
                        sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                    End If

                End If
            Else
                ' Without ties, a note on the first slot of its bar clears only its own width.
                ' Otherwise the region runs from the bar's first slot to this note, because the
                ' repaint loop re-presets the notes before it and their lengths reach up to the
                ' next note. Example: 8 slots per bar and area 11 give sPositionLast = (10 Mod 8)
                ' + 1 = 3, so areas 9 to 11 are cleared.
                If cNote(Index) Mod (Score.TimeSignature_Upper * Score.Resolution) = 1 Then
                    vLeft = x - NoteWidth / 2
                    vWidth = NoteWidth
                    sAreaMinX = sAreaMaxX
                    sAreaMaxX = sAreaMaxX

                Else
                    'Change Area & Get Length
                    Dim sPositionLast As Integer
                    sPositionLast = (cNote(Index) - 1) Mod (Score.TimeSignature_Upper * Score.Resolution) + 1

                    vLeft = NotesAreaX(sAreaMaxX - sPositionLast + 1) - NoteWidth / 2
                    vWidth = NotesAreaX(sAreaMaxX) - NotesAreaX(sAreaMaxX - sPositionLast + 1) + NoteWidth
                    sAreaMinX = CShort(sAreaMaxX - sPositionLast + 1)
                    sAreaMaxX = sAreaMaxX
                End If
            End If
        End With

        ' nWidth adds a 9-pixel margin on the left. vTop starts 9 pixels above GetScoreY(1, ...),
        ' so each of the five steps of 8 lands on a staff line. The second pass restarts from
        ' GetScoreY(3, ...), giving two staves of five lines.
        sSteps = nStep + sWidthAddE
        nWidth = 9
        vLeft = vLeft - nWidth
        vTop = GetScoreY(1, CShort(nStep + sWidthAddE), False) - 8 - 1
        vRight = vLeft + vWidth + nWidth
        ' For a tie that continues onto the next row, the first rectangle is one pixel wider while
        ' its lines stop one pixel shorter.
        If sWidthAddS > 0 Then
            vWidth += 1
            vRight -= 1
        End If

        Dim n As Integer
        Dim i As Integer

        vRectTop = PositionY(MaxPosition, sSteps) - 32
        rect = New Rectangle( _
            CInt(vLeft), CInt(vRectTop), CInt(vWidth + nWidth), CInt(vHeight))

        '音符のエリアをbackupより書き換え
        flagGraphics.FillRectangle(ScoreBrush, rect)

        '再描画された音符のエリアの横線の再描画
        For n = 1 To 2
            For i = 1 To 5
                vTop += 8
                flagGraphics.DrawLine(pPen, vLeft, vTop, vRight, vTop)
            Next i

            vTop = GetScoreY(3, CShort(sSteps), False) - 8 - 1
        Next n


        '変化した後のタイがありの音符の場合
        '後ろの方のタイ始点
        If sWidthAddS > 0 Then
            ' Second rectangle, on the following row, for the part of a tie that lies there; it
            ' gets its own fill and the same two sets of five lines.
            vLeft = vLeftOther - 10
            vTop = GetScoreY(1, CShort(sSteps + sWidthAddS), False) - 8 - 1
            vRight = vLeft + vWidthOther + 10
            vRectTop = PositionY(MaxPosition, sSteps + sWidthAddS) - 32
            rect = New Rectangle( _
                CInt(vLeft), CInt(vRectTop), CInt(vWidthOther + nWidth), CInt(vHeight))
            '音符のエリアをbackupより書き換え
            flagGraphics.FillRectangle(Brushes.White, rect)

            For n = 1 To 2
                'TieがまたがっているSteps
                For i = 1 To 5
                    vTop += 8
                    flagGraphics.DrawLine(pPen, vLeft, vTop, vRight, vTop)
                Next i

                vTop = GetScoreY(3, CShort(sSteps + sWidthAddS), False) - 8 - 1
            Next n
        End If


        '譜表配列の再描画
        Dim sArea As Short = CShort(sAreaMinX - 1)
        ' Redraws bar lines crossed by the region. sArea starts one slot before the region and is
        ' incremented before use, so the areas visited run from the region start to one past its
        ' end. Example with 8 slots per bar and areas 9 to 11: sArea starts at 8 (bar 1) and
        ' becomes 9 (bar 2), so row 1 of ArrayVirticalLine is drawn; 10, 11 and 12 stay in bar 2.
        ' Columns 1 to 4 hold x1, y1, x2 and y2.
        Dim sBar As Short = CShort((sArea - 1) \ (Score.Resolution * Score.TimeSignature_Upper) + 1)
        Dim sBarNext As Short
        Do While sArea <= sAreaMaxX
            sArea = CShort(sArea + 1)
            sBarNext = CShort((sArea - 1) \ (Score.Resolution * Score.TimeSignature_Upper) + 1)
            If sBar <> sBarNext Then
                vLeft = ArrayVirticalLine(sBarNext - 1, 1)
                vTop = ArrayVirticalLine(sBarNext - 1, 2)
                vRight = ArrayVirticalLine(sBarNext - 1, 3)
                vBottom = ArrayVirticalLine(sBarNext - 1, 4)
                flagGraphics.DrawLine(pPen, vLeft, vTop, vRight, vBottom)
                sBar = sBarNext
            End If
        Loop

        '再描画されたエリアの音符の再描画(タイだった場合例外処理が必要）
        'Voiceも記録すればvisisblekをFalseは判定しないのだが設定できない

        With cNote
            ' Repaints every other enabled, visible note in the region through Note_PreSet, which
            ' rebuilds the name from the current neighbours before pasting. A negative stored
            ' voice is passed as 0 so the voice is worked out again.
            For n = 1 To colNotes.Count
                If .Enabled(n) And Not .NoteIndex(n) = Index And _
                .Visible(n) And cNote(n) >= sAreaMinX And cNote(n) <= sAreaMaxX Then
                    x = .LocationX(n)
                    y = .LocationY(n)
                    If .Voice(n) < 0 Then
                        Note_PreSet(.NoteIndex(n), x, y, 0, Canvas)
                    Else
                        Note_PreSet(.NoteIndex(n), x, y, .Voice(n), Canvas)
                    End If
                End If
            Next n
        End With

        'シャープ・フラットについて

        '再描画されたエリアのシャープ・フラットの再描画
        Dim cSharpFlatBefore As SharpFlat
        ' Accidentals whose area falls inside the region are drawn again over the wiped
        ' background.
        For Each cSharpFlatBefore In colSharpFlat
            With cSharpFlatBefore
                If .Visible And .Area >= sAreaMinX And .Area <= sAreaMaxX Then
                    cSharpFlat.Draw(.Name, .Color, .Parent, .LocationX, .LocationY)
                End If
            End With
        Next

        '再描画されたエリアのタイの再描画
        Dim objTie As Object
        Dim tIndex As Integer
        For Each objTie In colTies
            ' Ties are late-bound objects read through tIndex. A tie is redrawn when AreaE is at
            ' or after the region start and Tie(tIndex) is at or before its end.
            tIndex = CInt(objTie.tIndex)
            If tIndex > 0 Then
                With Tie
                    If .Enabled(tIndex) And .AreaE(tIndex) >= sAreaMinX And Tie(tIndex) <= sAreaMaxX Then
                        .Draw_Tie(tIndex, Canvas)
                    End If
                End With
            End If
        Next

    End Sub

    '音符の描画を消すメソッド
    Public Sub Note_Erase(ByVal Index As Integer, ByVal PreNotes As Boolean, ByVal Canvas As PictureBox)

        'Canvas = frmMain.picScoreを取りうる

        Dim sAreaMinX As Short
        Dim sAreaMaxX As Short

        Dim pPen As Pen = Pens.Black

        Dim sSteps As Integer
        Dim vWidth As Single
        Dim vHeight As Single
        Dim vLeft As Single
        Dim vTop As Single
        Dim vRight As Single
        Dim vRectTop As Single
        Dim vBottom As Single
        Dim sWidthAddS As Integer
        Dim sWidthAddE As Integer
        Dim vPostLeft As Single

        Dim rect As Rectangle

        '以下に透明の場合の処理を設記
        '記号が2つの場合Tie Paintを必ず行い他のmodeで再Paintさせる

        Dim vLeftOther As Single
        Dim vWidthOther As Single

        ' Same clearing and repainting as Area_Redraw, with two differences. The note Index is
        ' repainted along with the others while still enabled and visible. With PreNotes, each
        ' repainted note also gets PreNotesChange for the voice Note_PreSet returned. Delete
        ' disables the note beforehand so it is not painted back.
        If Canvas.Parent.Name = "picChord" Then
            ScoreBrush = Brushes.LightYellow
        Else
            ScoreBrush = Brushes.White
        End If

        Dim nWidth As Short

        Dim x As Single
        Dim y As Single
        x = cNote.LocationX(Index)
        y = cNote.LocationY(Index)

        sAreaMaxX = CShort(NotesArea(x, y))

        Dim nStep As Integer
        nStep = GetSteps(y)
        vHeight = PositionY(MinPosition, nStep) - PositionY(MaxPosition, nStep) + 64

        Dim sTieEnd As Integer
        Dim sTieStart As Integer
        With cNote
            'Joint Check
            sTieStart = .TieIndexPre(Index)
            sTieEnd = .TieIndex(Index)


            '連音の場合
            If sTieEnd > 0 Or sTieStart > 0 Then

                ' As in Area_Redraw, any tie on this note is switched off and unlinked from both
                ' ends before the region is measured.
                If sTieStart > 0 And sTieEnd = 0 Then
                    'end of Tie
                    Tie.Enabled(sTieStart) = False
                    .TieIndexPre(Index) = 0
                    .TieIndex(Tie.NoteIndex1(sTieStart)) = 0

                    If Tie.MultiSteps(sTieStart) Then
                        vPostLeft = .LocationX(Tie.NoteIndex1(sTieStart))
                        vLeft = vPostLeft - NoteWidth / 2
                        vWidth = StepWidth + 20 - vLeft
                        vLeftOther = .LocationX(Tie.NoteIndex2(sTieStart)) - NoteWidth / 2
                        vWidthOther = .LocationX(Tie.NoteIndex2(sTieStart)) + NoteWidth / 2 - vLeftOther
                        sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                        sAreaMaxX = sAreaMaxX
                        sWidthAddE = -1
                        sWidthAddS = 1
                    Else
                        vLeft = .LocationX(Tie.NoteIndex1(sTieStart)) - NoteWidth / 2
                        vWidth = x + NoteWidth / 2 - vLeft
                        sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                        sAreaMaxX = sAreaMaxX
                    End If

                ElseIf sTieStart > 0 And sTieEnd > 0 Then
                    'start toward end  　始まりから繋がっている
                    Tie.Enabled(sTieStart) = False
                    .TieIndexPre(Index) = 0
                    .TieIndex(Tie.NoteIndex1(sTieStart)) = 0

                    Tie.Enabled(sTieEnd) = False
                    .TieIndex(Index) = 0
                    .TieIndexPre(Tie.NoteIndex2(sTieEnd)) = 0

                    '始点がまたがっていた場合
                    If Tie.MultiSteps(sTieStart) Then
                        vPostLeft = .LocationX(Tie.NoteIndex1(sTieStart))
                        vLeft = vPostLeft - NoteWidth / 2
                        vWidth = StepWidth + 20 - vLeft
                        '終点もまたがっていた場合
                        vLeftOther = .LocationX(Tie.NoteIndex1(sTieEnd)) - NoteWidth / 2
                        vWidthOther = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeftOther
                        sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                        sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                        sWidthAddE = -1
                        sWidthAddS = 1
                    Else
                        '終点のみまたがっていた場合
                        If Tie.MultiSteps(sTieEnd) Then
                            vLeft = .LocationX(Tie.NoteIndex1(sTieStart)) - NoteWidth / 2
                            vWidth = StepWidth + 20 - vLeft
                            vLeftOther = .LocationX(Tie.NoteIndex2(sTieEnd)) - NoteWidth / 2
                            vWidthOther = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeftOther
                            sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                            sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                            sWidthAddS = 1
                        Else
                            'Tieがまたがっていなかった時
                            vLeft = .LocationX(Tie.NoteIndex1(sTieStart)) - NoteWidth / 2
                            vWidth = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeft
                            sAreaMinX = GetAreaNumber(Tie.NoteIndex1(sTieStart))
                            sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                        End If
                    End If

                ElseIf sTieStart = 0 And sTieEnd > 0 Then
                    'start toward end  　繋がっているもの
                    Tie.Enabled(sTieEnd) = False
                    .TieIndex(Index) = 0
                    .TieIndexPre(Tie.NoteIndex2(sTieEnd)) = 0

                    If Tie.MultiSteps(sTieEnd) Then
                        vLeft = x - NoteWidth / 2
                        vWidth = StepWidth + 20 - vLeft
                        vLeftOther = .LocationX(Tie.NoteIndex2(sTieEnd)) - NoteWidth / 2
                        vWidthOther = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeftOther
                        sAreaMinX = sAreaMaxX
                        sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                        sWidthAddS = 1
                    Else
                        vLeft = x - NoteWidth / 2
                        vWidth = .LocationX(Tie.NoteIndex2(sTieEnd)) + NoteWidth / 2 - vLeft
                        sAreaMinX = sAreaMaxX
                        sAreaMaxX = GetAreaNumber(Tie.NoteIndex2(sTieEnd))
                    End If

                End If
            Else
                ' Same region rule as Area_Redraw: the first slot of a bar clears only the note,
                ' and any later slot clears from the bar start up to the note.
                If cNote(Index) Mod (Score.TimeSignature_Upper * Score.Resolution) = 1 Then
                    vLeft = x - NoteWidth / 2
                    vWidth = NoteWidth
                    sAreaMinX = sAreaMaxX
                    sAreaMaxX = sAreaMaxX
                Else
                    'Change Area & Get Length
                    Dim sPositionLast As Integer
                    sPositionLast = (cNote(Index) - 1) Mod (Score.TimeSignature_Upper * Score.Resolution) + 1

                    vLeft = NotesAreaX(sAreaMaxX - sPositionLast + 1) - NoteWidth / 2
                    vWidth = NotesAreaX(sAreaMaxX) - NotesAreaX(sAreaMaxX - sPositionLast + 1) + NoteWidth
                    sAreaMinX = CShort(sAreaMaxX - sPositionLast + 1)
                    sAreaMaxX = sAreaMaxX
                End If
            End If
        End With

        ' The geometry matches Area_Redraw line for line, so both clear the same pixels for the
        ' same note.
        sSteps = nStep + sWidthAddE
        nWidth = 9
        vLeft = vLeft - nWidth
        vTop = GetScoreY(1, CShort(nStep + sWidthAddE), False) - 8 - 1
        vRight = vLeft + vWidth + nWidth
        If sWidthAddS > 0 Then
            vWidth += 1
            vRight -= 1
        End If

        Dim n As Integer
        Dim i As Integer

        vRectTop = PositionY(MaxPosition, sSteps) - 32
        rect = New Rectangle( _
            CInt(vLeft), CInt(vRectTop), CInt(vWidth + nWidth), CInt(vHeight))

        '音符のエリアをbackupより書き換え
        flagGraphics.FillRectangle(ScoreBrush, rect)

        '再描画された音符のエリアの横線の再描画
        For n = 1 To 2
            For i = 1 To 5
                vTop += 8
                flagGraphics.DrawLine(pPen, vLeft, vTop, vRight, vTop)
            Next i

            vTop = GetScoreY(3, CShort(sSteps), False) - 8 - 1
        Next n


        '変化した後のタイがありの音符の場合
        '後ろの方のタイ始点
        If sWidthAddS > 0 Then
            vLeft = vLeftOther - 10
            vTop = GetScoreY(1, CShort(sSteps + sWidthAddS), False) - 8 - 1
            vRight = vLeft + vWidthOther + 10
            vRectTop = PositionY(MaxPosition, sSteps + sWidthAddS) - 32
            rect = New Rectangle( _
                CInt(vLeft), CInt(vRectTop), CInt(vWidthOther + nWidth), CInt(vHeight))
            '音符のエリアをbackupより書き換え
            flagGraphics.FillRectangle(Brushes.White, rect)

            For n = 1 To 2
                'TieがまたがっているSteps
                For i = 1 To 5
                    vTop += 8
                    flagGraphics.DrawLine(pPen, vLeft, vTop, vRight, vTop)
                Next i

                vTop = GetScoreY(3, CShort(sSteps + sWidthAddS), False) - 8 - 1
            Next n
        End If


        '譜表配列の再描画
        Dim sArea As Short = CShort(sAreaMinX - 1)
        ' Bar lines are redrawn the same way, walking from one slot before the region to one past
        ' it.
        Dim sBar As Short = CShort((sArea - 1) \ (Score.Resolution * Score.TimeSignature_Upper) + 1)
        Dim sBarNext As Short
        Do While sArea <= sAreaMaxX
            sArea = CShort(sArea + 1)
            sBarNext = CShort((sArea - 1) \ (Score.Resolution * Score.TimeSignature_Upper) + 1)
            If sBar <> sBarNext Then
                vLeft = ArrayVirticalLine(sBarNext - 1, 1)
                vTop = ArrayVirticalLine(sBarNext - 1, 2)
                vRight = ArrayVirticalLine(sBarNext - 1, 3)
                vBottom = ArrayVirticalLine(sBarNext - 1, 4)
                flagGraphics.DrawLine(pPen, vLeft, vTop, vRight, vBottom)
                sBar = sBarNext
            End If
        Loop

        '再描画されたエリアの音符の再描画(タイだった場合例外処理が必要）
        'Voiceも記録すればvisisblekをFalseは判定しないのだが設定できない
        Dim nVoice As Short

        With cNote
            ' Note_PreSet returns the voice as a boxed Object, hence CShort. With PreNotes, the
            ' preceding note of that voice is refreshed too, which can erase and repaint outside
            ' this region.
            For n = 1 To colNotes.Count
                If .Enabled(n) And _
                .Visible(n) And cNote(n) >= sAreaMinX And cNote(n) <= sAreaMaxX Then
                    x = .LocationX(n)
                    y = .LocationY(n)
                    If .Voice(n) < 0 Then
                        nVoice = CShort(Note_PreSet(.NoteIndex(n), x, y, 0, Canvas))
                    Else
                        nVoice = CShort(Note_PreSet(.NoteIndex(n), x, y, .Voice(n), Canvas))
                    End If

                    If PreNotes Then
                        PreNotesChange(.NoteIndex(n), nVoice, Canvas)
                    End If

                End If
            Next n
        End With

        'シャープ・フラットについて

        '再描画されたエリアのシャープ・フラットの再描画
        Dim cSharpFlatBefore As SharpFlat
        For Each cSharpFlatBefore In colSharpFlat
            With cSharpFlatBefore
                If .Visible And .Area >= sAreaMinX And .Area <= sAreaMaxX Then
                    cSharpFlat.Draw(.Name, .Color, .Parent, .LocationX, .LocationY)
                End If
            End With
        Next

        '再描画されたエリアのタイの再描画
        Dim objTie As Object
        Dim tIndex As Integer
        ' Ties overlapping the region are drawn after the notes and accidentals, so they end up on
        ' top.
        For Each objTie In colTies
            tIndex = CInt(objTie.tIndex)
            If tIndex > 0 Then
                With Tie
                    If .Enabled(tIndex) And .AreaE(tIndex) >= sAreaMinX And Tie(tIndex) <= sAreaMaxX Then
                        .Draw_Tie(tIndex, Canvas)
                    End If
                End With
            End If
        Next

    End Sub

    '音符の表示を消すメソッド
    Private Sub Note_Visible(ByVal Value As Boolean, ByVal Index As Integer)


        Dim Sign As String
        Dim Canvas As PictureBox
        Dim x As Single
        Dim y As Single

        With cNote
            ' Acts only when the state changes. Showing paints the stored name, read late-bound
            ' from the collection item, in black straight into the bitmap without re-presetting.
            ' Hiding erases through Note_Erase with PreNotes set, then marks the note hidden.
            If Not .Visible(Index) = Value Then

                Canvas = fMain.picScore '描画先のDC取得
                Sign = CStr(colNotes.Item(Index).nNotesName)
                If Value = True Then
                    x = .LocationX(Index)
                    y = .LocationY(Index)
                    Note_PaintFlag(Sign, x, y, Canvas, Brushes.Black)
                    .Visible(Index) = True
                Else
                    Note_Erase(Index, True, Canvas)
                    .Visible(Index) = False
                End If
            End If
        End With

    End Sub

    '音符の追加メソッド
    Public Function Load(ByVal NoteName As String, ByVal X As Single, ByVal Y As Single, _
        ByVal Canvas As PictureBox, ByVal NoteColor As Brush) As Integer

        ' Indices come from MaxNotesIndex, which only increases here. The new clsNotes is keyed in
        ' colNotes by that index as text and also becomes cNote, through which later calls read
        ' notes.
        MaxNotesIndex += 1

        Dim nIndex As Integer
        nIndex = MaxNotesIndex

        Dim cn As New clsNotes(nIndex)
        colNotes.Add(cn, CStr(nIndex))
        cNote = cn
        With cn
            ' The default property holds the area slot from NotesArea, and Bar is derived from it.
            ' Example: 8 slots per bar and area 11 give (10 \ 8) + 1 = 2. Position, Voice and
            ' Duration are left to MouseUp and Note_PreSet.
            cn(nIndex) = NotesArea(X, Y)
            .LocationX(nIndex) = X
            .LocationY(nIndex) = Y
            .NotesName(nIndex) = NoteName
            .Enabled(nIndex) = True
            .Visible(nIndex) = True
            .Bar(nIndex) = ((cn(nIndex) - 1) \ _
                (Score.TimeSignature_Upper * Score.Resolution)) + 1
            .Steps(nIndex) = GetSteps(Y)
        End With
        ' The note is painted into the bitmap only; it shows once the PictureBox background is
        ' refreshed, as SetCurrentNote does during MouseDown.
        Note_PaintFlag(NoteName, X, Y, Canvas, NoteColor)

        Return nIndex 'New Index

    End Function

    Public Sub MouseDown(ByVal X As Single, ByVal Y As Single, ByVal Canvas As PictureBox, ByVal Index As Integer)

        Dim bolAreaFull As Boolean
        Dim nPosition As Short = GetPosition(X, Y)

        Dim nVoice As Short = 0
        Dim bolCurrentArea(4) As Boolean
        ' CurInsertArea is reset on every press.
        CurInsertArea = 0

        If Index = 0 Then
            For i As Integer = 1 To 4
                ' bolCurrentArea(i) records whether CurrentArea reports voice i as already taken
                ' in the current area.
                bolCurrentArea(i) = CurrentArea(CurArea, CShort(i))
            Next

            ' Pick the free voice in the current area for the staff clicked: 3 and 4 on the upper
            ' staff, 1 and 2 on the lower. Both taken means full (error 5); neither taken leaves
            ' nVoice at 0.
            If nPosition >= 35 Then
                If bolCurrentArea(3) Then
                    If bolCurrentArea(4) Then
                        bolAreaFull = True
                    Else
                        nVoice = 4
                    End If
                Else
                    If bolCurrentArea(4) Then
                        nVoice = 3
                    End If
                End If
            Else
                If bolCurrentArea(1) Then
                    If bolCurrentArea(2) Then
                        bolAreaFull = True
                    Else
                        nVoice = 2
                    End If
                Else
                    If bolCurrentArea(2) Then
                        nVoice = 1
                    End If
                End If
            End If

            Dim nRet As Short
            ' nRet is checked only after the full-area test, so a full area always reports error 5
            ' first. The second BadPosition call with voice 0 also has to return 0 before a note
            ' is created.
            nRet = BadPosition(nPosition, NotesArea(X, Y), nVoice)
            If bolAreaFull Then
                RangeError(5) : Exit Sub
            End If
            If nRet > 0 Then
                RangeError(nRet) : Exit Sub
            End If

            nRet = BadPosition(nPosition, NotesArea(X, Y), 0)

            If nRet > 0 Then
                RangeError(nRet) : Exit Sub
            End If

            ' A new note starts as a W glyph at the X of its area slot (snapped, not the raw click
            ' X) in the temporary colour. The hand cursor is what lets MouseMove drag it.
            Index = Load("W", NotesAreaX(NotesArea(X, Y)), Y, Canvas, nColorTemp)
            Canvas.Cursor = Cursors.Hand

        Else
            ' Locked notes ignore the press. An existing note pressed outside MinPosition to
            ' MaxPosition is not picked up, and a message is shown instead.
            If cNote.Locked(Index) Then
                Exit Sub
            End If

            '修正Update 2002/07/16
            ' 範囲外の場合は移動を中断する（０番目以外の場合）
            If (nPosition > MaxPosition) Or (nPosition < MinPosition) Then
                My.Forms.frmBase.lblMessage.Text = fMessage.StringWord(203)
                Exit Sub
            End If
        End If

        'Add Last MouseDown's Voice 2003.05.05
        Dim sCurArea As Short = CShort(CurArea) 'Autocastの警告の為

        ' mClickIndex marks a drag in progress: MouseMove and MouseUp read it, and Note_Paste
        ' paints notes of CurArea gray while it is non-zero. UnDoPosition keeps the start position
        ' so MouseUp can roll back a rejected move.
        mClickIndex = Index
        'Of Course Palette Color Check
        SetCurrentNote(Index, True)
        UnDoPosition = cNote.Position(Index)

        ' Grays every other enabled note of the current area in the freshly rebuilt bar cache;
        ' MouseUp turns the notes of the old area back to black.
        For j As Integer = 1 To colTNotes.Count
            Dim cn As clsNotes = CType(colTNotes.Item(j), clsNotes)
            Dim TNotesIndex As Integer
            TNotesIndex = CInt(colTNotesIndex.Item(j))
            With cn
                If .Enabled(TNotesIndex) And cn(TNotesIndex) = sCurArea And .NoteIndex(TNotesIndex) <> Index Then
                    ChangeNotesColor(.NoteIndex(TNotesIndex), Brushes.Gray, Canvas)
                End If
            End With
        Next

        ' A linked accidental is hidden during the drag and the pitch is saved; HalfCheck restores
        ' both when the note ends on its original position.
        If cNote.LinkItem(Index) > 0 Then
            cSharpFlat.HalfVisible(cNote.LinkItem(Index), False)
            UnDoPitchNumber = cNote.PitchNumber(Index)
        End If

    End Sub

    Public Sub MouseMove(ByVal X As Single, ByVal Y As Single, ByVal Canvas As PictureBox)

        ' The row is taken from the pointer Y, so the preview stays within the staff band of the
        ' row under the pointer.
        Dim nStep As Integer = GetSteps(Y)

        '音符のindex(フォーカスの音符）
        Dim nFocusIndex As Integer
        nFocusIndex = mClickIndex

        '音符名(currentcursorの形を見て変化）
        Dim sFocusName As String
        sFocusName = CStr(colNotes.Item(nFocusIndex).nNotesName)

        ' StaticCount counts move events between a press and MouseUp, which resets it to 0.
        StaticCount += 1

        ' 手のカーソルの時に譜表の上で移動は行う
        If (Canvas.Cursor = Cursors.Hand) And (Y > PositionY(MaxPosition, nStep)) And (Y < PositionY(MinPosition, nStep)) Then

            ' Only with the hand cursor. The focused note's region is wiped without the note, then
            ' W is painted at the raw pointer position in the current colour as the drag preview.
            ' Area_Redraw also unlinks ties on that note.
            Area_Redraw(nFocusIndex, Canvas)
            Note_PaintFlag("W", X, Y, Canvas, nColorCurrent)

            Canvas.BackgroundImage = flagScore
            Canvas.Invalidate()

        End If

    End Sub

    Public Sub MouseUp(ByVal X As Single, ByVal Y As Single, ByVal Canvas As PictureBox)

        Dim nFocusIndex As Integer
        nFocusIndex = mClickIndex

        Dim nPosition As Short = GetPosition(X, Y)

        ' mClickIndex is 0 when no drag started, and then nothing happens apart from the counter
        ' reset.
        If nFocusIndex > 0 Then

            With (cNote)
                Dim sOldArea As Integer = cNote(nFocusIndex)
                ' Row, area, layer partner and voice are read before anything moves. The note
                ' keeps its old area whatever X the pointer has.
                Dim nStep As Integer = .Steps(nFocusIndex)
                Dim sLayer As Integer = .Layer(nFocusIndex)
                Dim sVoice As Short = .Voice(nFocusIndex)
                Dim vPoint As Single = Y

                '移動前の音の位置を表す NoteIndexを持つ
                If nPosition > MaxPosition Then
                    ' A position beyond the range is clamped to the nearest limit on the note's
                    ' own row, with a beep.
                    nPosition = MaxPosition : vPoint = PositionY(nPosition, nStep)
                    Beep()
                ElseIf nPosition < MinPosition Then
                    nPosition = MinPosition : vPoint = PositionY(nPosition, nStep)
                    Beep()
                End If

                '再描画（今回はtrue)
                '条件を満たさない場合はUndoする
                Dim sGetPosition As Short = BadPosition(nPosition, sOldArea, sVoice)
                ' -2 - +2じゃない範囲に移動するとボツ Y移動のみ
                Dim bolUnionPosition As Boolean = BadPositionUD(nPosition, sOldArea, sVoice)
                ' 譜表上と下の両方にUnionPositionがある場所があるとボツ

                If sGetPosition > 0 Or bolUnionPosition = True Then ' 譜表内に同じノートがある場合にリプレース
                    'Position変更
                    '元のPositionにReplace　MoveStart
                    '移動をキャンセルした時にLayer移動があった場合の処理が必要
                    'とりあえず小さい音符のUndoしかしていない
                    nPosition = UnDoPosition
                    ' A move rejected by BadPosition or BadPositionUD goes back to the position
                    ' saved in MouseDown, placed on the same row, with a beep.
                    vPoint = PositionY(nPosition, nStep)
                    Beep()
                End If

                'Inverse colNote.Layer
                If sLayer > 0 Then
                    ' Layering is undone before the note is placed again. Both notes move back by
                    ' their own stored Slide, links and slides are cleared, and the partner's
                    ' accidental moves back by the partner's slide. PasteAfter below may layer
                    ' them again.
                    Dim sngSlide As Single = .Slide(sLayer)
                    Dim sngLayerSlide As Single = .Slide(nFocusIndex)

                    Move(sLayer, .LocationX(sLayer) - sngSlide, .LocationY(sLayer), Brushes.Gray)
                    Move(nFocusIndex, .LocationX(nFocusIndex) - sngLayerSlide, .LocationY(nFocusIndex), Brushes.Gray)

                    .Layer(sLayer) = 0
                    .Slide(nFocusIndex) = 0
                    .Layer(nFocusIndex) = 0
                    .Slide(sLayer) = 0
                    If .LinkItem(sLayer) > 0 Then
                        Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(sLayer)), SharpFlat)
                        'ChangeXでSlide分逆移動
                        '　一音上自動的に片方の音符のslide分消す必要があるためMove
                        cSharpFlat.HalfMove(cn.Index, cn.LocationX - sngSlide, cn.LocationY, Canvas)
                    End If
                End If

                ' The pitch is computed from the new position in the old area; X is the raw
                ' pointer X.
                .PitchNumber(nFocusIndex) = GetPitchNumber(nPosition, False, sOldArea)
                .Position(nFocusIndex) = nPosition
                .LocationX(nFocusIndex) = X
                .LocationY(nFocusIndex) = vPoint

                ' Cleared before any repaint so Note_Paste stops painting the current area gray.
                mClickIndex = 0

                'Moveの時の声部設定
                Dim nPreMoveVoice As Short
                ' Unfixed voices (0 or below) are worked out again. If the voice indicator is
                ' visible, its Tag first fixes the voice.
                If .Voice(nFocusIndex) <= 0 Then

                    '固定ボタンを押された時
                    If fIndicator.lblVoice.Visible Then
                        FixVoice(CShort(fIndicator.lblVoice.Tag), nFocusIndex)
                    End If

                    '重なっている音符を検索してPre処理を行う
                    nPreMoveVoice = CShort(Note_PreSet(nFocusIndex, CShort(0)))
                    ' Note_PreSet returns the derived voice. The search then looks for another
                    ' unfixed note whose GetVoice equals the partner voice. v - (1 - (v Mod 2) *
                    ' 2) adds 1 to odd voices and subtracts 1 from even ones, so 3 pairs with 4
                    ' and 1 with 2. That note is re-preset in the partner voice once this one is
                    ' placed.
                    Dim c As Integer 'バッファ
                    Dim nOldBeforeIndex As Integer  'undo用のbackup

                    For c = 1 To colTNotes.Count
                        Dim cn As clsNotes = CType(colTNotes.Item(c), clsNotes)
                        Dim TNotesIndex As Integer = CInt(colTNotesIndex.Item(c))
                        Dim GetBeforeVoice As Short = GetVoice(TNotesIndex)
                        With cn
                            If .Enabled(TNotesIndex) And .NoteIndex(TNotesIndex) <> nFocusIndex And .Voice(TNotesIndex) <= 0 And _
                                    GetBeforeVoice = (nPreMoveVoice - (1 - (nPreMoveVoice Mod 2) * 2)) Then
                                nOldBeforeIndex = .NoteIndex(TNotesIndex)
                                Exit For
                            End If
                        End With
                    Next c

                    ' PasteAfter offsets a clashing neighbour, PreNotesChange refreshes the
                    ' previous note of the same voice, and Note_Erase afterwards wipes and
                    ' repaints the region.
                    PasteAfter(nFocusIndex)
                    '声部設定を行う
                    PreNotesChange(nFocusIndex, nPreMoveVoice)

                    If nOldBeforeIndex > 0 Then
                        nPreMoveVoice = CShort(Note_PreSet(nOldBeforeIndex, CShort(nPreMoveVoice - (1 - (nPreMoveVoice Mod 2) * 2))))
                        PreNotesChange(nOldBeforeIndex, nPreMoveVoice)
                    End If

                    'Scale Highlightを消去していない
                    Note_Erase(nFocusIndex, False, fMain.picScore) 'Pics & Virtical Lines

                    'Otherwise Paste Same Voice
                Else
                    '古い音符の声部を求める
                    Note_PreSet(nFocusIndex, .Voice(nFocusIndex))
                    'Layerを動かして移動としている
                    PasteAfter(nFocusIndex)
                    ' A fixed voice is kept: the name is rebuilt with it, PasteAfter applies
                    ' layering, and the region is repainted.
                    Note_Erase(nFocusIndex, False, fMain.picScore) 'Pics & Virtical Lines

                End If

                ' Restores black on the notes grayed in MouseDown, found in the same bar cache.
                For iPaste As Integer = 1 To colTNotes.Count
                    Dim cn As clsNotes = CType(colTNotes.Item(iPaste), clsNotes)
                    Dim TNotesIndex As Integer = CInt(colTNotesIndex.Item(iPaste))
                    With cn
                        If .Enabled(TNotesIndex) And cn(TNotesIndex) = sOldArea And .NoteIndex(TNotesIndex) <> nFocusIndex Then
                            ChangeNotesColor(.NoteIndex(TNotesIndex), Brushes.Black, Canvas)
                        End If
                    End With
                Next

                Canvas.BackgroundImage = flagScore
                Canvas.Invalidate()

                'オリジナルUndo
                fMain.Correct(nFocusIndex)
                SetEdit(True)

            End With
        End If
        '0 番目を逆に消去
        StaticCount = 0

    End Sub

    '音符の現描画（描画エリアの指定&譜表配列等の再描画） ここからmove
    Private Sub Note_ReDraw(ByVal X As Single, ByVal Y As Single, ByVal Canvas As PictureBox)

        ' Copies the note-sized rectangle around the point from the off-screen score straight onto
        ' the control surface. Drawing through CreateGraphics is not kept and vanishes at the next
        ' repaint.
        Dim g As Graphics = Canvas.CreateGraphics()                'copy
        Dim rect As Rectangle = _
            New Rectangle(CInt(X - NoteWidth / 2), CInt(Y - NoteHeight / 2), CInt(NoteWidth), CInt(NoteHeight))
        g.DrawImage(flagScore, rect, rect, GraphicsUnit.Pixel)
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Only stores the coordinates; nothing is painted, so callers repaint afterwards.
    ''' </summary>
    Public Sub Move(ByVal Index As Integer, ByVal X As Single, ByVal Y As Single, ByVal Color As Brush)

        '新しい座標・保存先のindexを設定
        cNote.LocationX(Index) = X
        cNote.LocationY(Index) = Y

    End Sub

    '一音上下への移動（条件処理はなし）
    Public Sub Note_Move(ByVal Index As Integer, ByVal Position As Short)

        'Changing Positionの変化に応じて　　X & Y
        Dim sngX As Single = cNote.LocationX(Index)
        ' The new Y is the position's Y on the note's current row; X stays unless the note was
        ' layered.
        Dim sngY As Single = PositionY(Position, GetSteps(cNote.LocationY(Index)))
        Dim Canvas As PictureBox
        Canvas = fMain.picScore

        With cNote
            Dim nLayer As Integer = .Layer(Index)
            Dim sngSlide As Single
            Dim sngLayerSlide As Single
            'Inverse colNote.Layer
            If nLayer > 0 Then
                ' Unlinks a layered partner: the partner moves back by its own slide, and this
                ' note's X later loses its own slide (0 without a partner). This note's linked
                ' accidental is deleted rather than moved.
                sngSlide = .Slide(nLayer)
                sngLayerSlide = .Slide(Index)

                Move(nLayer, .LocationX(nLayer) - sngSlide, .LocationY(nLayer), Brushes.Gray)

                .Layer(nLayer) = 0
                .Slide(Index) = 0
                .Layer(Index) = 0
                .Slide(nLayer) = 0
                If .LinkItem(nLayer) > 0 Then
                    Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(nLayer)), SharpFlat)
                    'ChangeXでSlide分逆移動
                    '　一音上自動的に片方の音符のslide分消す必要があるためMove
                    cSharpFlat.HalfMove(cn.Index, cn.LocationX - sngSlide, cn.LocationY, Canvas)
                End If
            End If

            '新しい座標・保存先のindexを設定
            .PitchNumber(Index) = GetPitchNumber(Position, False, cNote(Index))
            .Position(Index) = Position
            .LocationX(Index) = sngX - sngLayerSlide
            .LocationY(Index) = sngY

            If .LinkItem(Index) > 0 Then
                cSharpFlat.Delete(.LinkItem(Index), fMain.picScore)
            End If

        End With
        ' Then the usual order: re-derive the voice and name, re-layer, and repaint the region.
        Note_PreSet(Index, CShort(0))
        PasteAfter(Index)

        Note_Erase(Index, False, Canvas) 'Pics & Virtical Lines
    End Sub

    '-----------------------------------------------------------------------
    ' 処理ルーチンBEGINs
    '-----------------------------------------------------------------------

    Public Sub Note_PaintFlag(ByVal NoteName As String, ByVal X As Single, ByVal Y As Single, _
        ByVal Canvas As PictureBox, ByVal Color As Brush)

        'Flagに書き込む場合
        Dim rect As RectangleF = _
            New Rectangle(CInt(X), CInt(Y + NoteAdjustY), 0, 0)
        ' A zero-sized layout rectangle sets no bounds, so the glyph is placed around (X, Y +
        ' NoteAdjustY) by the alignment of StringFormat, inside the off-screen bitmap.
        flagGraphics.DrawString(NoteName, fNote, Color, rect, StringFormat)

    End Sub

    Public Sub Note_Paint(ByVal NoteName As String, ByVal X As Single, ByVal Y As Single, _
            ByVal Canvas As PictureBox, ByVal Color As Brush)

        'Formに直接書き込む場合
        Dim g As Graphics = Canvas.CreateGraphics()
        Dim rect As RectangleF = _
            New Rectangle(CInt(X), CInt(Y + NoteAdjustY), 0, 0)
        ' Draws on the control surface instead of the bitmap, so the mark is lost at the next
        ' repaint of the PictureBox.
        g.DrawString(NoteName, fNote, Color, rect, StringFormat)
        g.Dispose()

    End Sub

    Public Function Note_PreSet(ByVal Index As Integer, ByVal Voice As Short) As Object

        '音符名属性の取得
        Dim sName As String
        Dim Notes As String

        'GetNoteNameBuild

        If User.FixLength Then
            ' With User.FixLength the length is copied from a neighbour in the search voice by the
            ' one-argument GetNoteName. Otherwise GetDuration measures it to the next note of the
            ' voice.
            Notes = GetNoteName(Index)
        Else
            Notes = GetNoteName(Index, Voice)
        End If
        sName = Notes.Substring(0, 1)
        ' The code is split by position: character 0 is the letter, 1 the voice plus 2, 2 the dot
        ' count, and the rest the duration. CStr and CSng both follow the current culture, so the
        ' duration reads back as written. Example: Q500.25 gives Q, voice 3, no dot and 0.25.
        Dim nDot As Short = CShort(Notes.Substring(2, 1))

        'Topで変更されたVoiceを引き継ぐ 2003.05.12
        '固定している場合
        If Voice = 0 Then Voice = CShort(CShort(Notes.Substring(1, 1)) - 2)
        ' With Voice 0 the voice comes from the name. Any positive voice, given or derived, marks
        ' the note fixed, and 0 or negative unfixes it. The value is returned boxed as Object, so
        ' callers convert it.
        With cNote
            'FixedVoice
            If Voice <= 0 Then
                .FixedVoice(Index) = False
            Else
                .FixedVoice(Index) = True
            End If
            .NotesName(Index) = sName
            .Voice(Index) = Voice
            .Dot(Index) = nDot
            .Duration(Index) = CSng(Notes.Substring(3))
        End With

        Return Voice

    End Function

    '音符の設定メソッド(Load以外のMode)  Changenames
    Public Function Note_PreSet(ByVal Index As Integer, ByVal X As Single, ByVal Y As Single, ByVal Voice As Short, ByVal Canvas As PictureBox) As Object

        Dim nPosition As Short = GetPosition(X, Y)

        '音符名属性の取得
        Dim sName As String
        Dim Notes As String

        'GetNoteNameBuild

        If User.FixLength Then
            ' Same name handling as the two-argument overload, plus the new location and row;
            ' Note_Paste then draws the note into the bitmap, which is why the repaint loops use
            ' this overload.
            Notes = GetNoteName(Index)
        Else
            Notes = GetNoteName(Index, Voice)
        End If
        sName = Notes.Substring(0, 1)
        Dim nDot As Short = CShort(Notes.Substring(2, 1))

        'Topで変更されたVoiceを引き継ぐ 2003.05.12
        '固定している場合
        If Voice = 0 Then Voice = CShort(CShort(Notes.Substring(1, 1)) - 2)
        With cNote
            'FixedVoice
            If Voice <= 0 Then
                .FixedVoice(Index) = False
            Else
                .FixedVoice(Index) = True
            End If
            .LocationX(Index) = X
            .LocationY(Index) = Y
            .NotesName(Index) = sName
            .Voice(Index) = Voice
            .Dot(Index) = nDot
            .Steps(Index) = GetSteps(Y)

            'デフォルトの音符長さを設定
            .Duration(Index) = CSng(Notes.Substring(3))

        End With
        ' The return value is set before painting and is returned once Note_Paste finishes.
        Note_PreSet = Voice

        '音符のエリアへの貼り付け
        Note_Paste(Index)

    End Function

    'タイを含む音符貼り付け
    Public Sub Note_PasteB(ByVal Index As Integer)

        Dim X As Single
        X = cNote.LocationX(Index)
        Dim Y As Single
        Y = cNote.LocationY(Index)
        Dim nDot As Short '付点の数
        ' Paints only the dots, always in black, and then SubLine; the note head is not drawn
        ' here.
        nDot = cNote.Dot(Index)
        Dim Canvas As PictureBox
        Canvas = fMain.picScore

        Dim rect As RectangleF
        rect = New Rectangle(CInt(X), CInt(Y + NoteAdjustY), 0, 0)

        '譜面に貼り付ける
        If nDot > 0 Then
            Dot_Paint(Index, nDot, Canvas, Brushes.Black)
        End If
        SubLine(Canvas, Index)

    End Sub

    '音符のエリアへの貼り付けメソッド
    Public Sub Note_Paste(ByVal Index As Integer)

        Dim X As Single
        X = cNote.LocationX(Index)
        Dim Y As Single
        Y = cNote.LocationY(Index)
        Dim sMark As String
        sMark = cNote.NotesName(Index)
        Dim nDot As Short '付点の数
        nDot = cNote.Dot(Index)

        Dim Canvas As PictureBox
        Canvas = fMain.picScore
        Dim nArea As Integer
        ' Colour rule: during a drag, notes of the current area are gray; otherwise the current
        ' note takes nColorCurrent and every other note is black. The dots use the same colour,
        ' and SubLine follows.
        nArea = GetAreaNumber(Index)

        Dim rect As RectangleF
        rect = New Rectangle(CInt(X), CInt(Y + NoteAdjustY), 0, 0)

        Dim Color As Brush
        'Picをetractしてrectへ　片方では動作せず
        '連動して消す方法

        'Origianl Layer Move Color Return
        If (mClickIndex > 0) And (nArea = CurArea) Then
            Color = Brushes.Gray
        ElseIf CurNoteIndex = Index Then
            Color = nColorCurrent

        Else
            Color = Brushes.Black
        End If
        flagGraphics.DrawString(sMark, fNote, Color, rect, StringFormat)

        If nDot > 0 Then
            Dot_Paint(Index, nDot, Canvas, Color)
        End If
        SubLine(Canvas, Index)

    End Sub

    '右にあるLayerを返す
    Private Function LayerIndex(ByVal Index As Integer) As Short

        '該当するエリア内にある他の音符の検索
        Dim nArea As Integer
        Dim nBar As Integer
        Dim nSearchPosition As Short

        Dim X As Single = cNote.LocationX(Index)
        Dim Y As Single = cNote.LocationY(Index)

        'PasteAfterより転用　　MoveX&Y
        nArea = NotesArea(X, Y)
        nBar = ((nArea - 1) \ (Score.TimeSignature_Upper * Score.Resolution)) + 1
        nSearchPosition = GetPosition(X, Y)

        Dim i As Integer
        ' Searches only the bar cache for another enabled note in the same area whose position is
        ' within one of this note's: for position 40 that means 39, 40 or 41. The last such entry
        ' is returned, and 0 means there is no neighbour to offset.
        For i = 1 To colTNotes.Count
            Dim cn As clsNotes = CType(colTNotes.Item(i), clsNotes)
            Dim TNotesIndex As Integer = CInt(colTNotesIndex.Item(i))
            With cn
                If .Enabled(TNotesIndex) And .NoteIndex(TNotesIndex) <> Index And cn(TNotesIndex) = nArea Then
                    If .Position(TNotesIndex) > nSearchPosition - 2 And _
                            .Position(TNotesIndex) < nSearchPosition + 2 Then
                        LayerIndex = CShort(.NoteIndex(TNotesIndex))
                    End If
                End If
            End With
        Next i
    End Function

    'タイの音符のエリアへの貼り付けメソッド
    Public Function PasteAfter(ByVal Index As Integer) As Integer


        Dim X As Single
        Dim Y As Single
        X = cNote.LocationX(Index)
        Y = cNote.LocationY(Index)

        '変更されたタイミング検索
        Dim nPosition As Short = GetPosition(X, Y)
        ' Called for its side effect: GetVoice may clear FixedVoice for this note.
        GetVoice(Index)
        Dim vSlideX As Single = 0
        Dim vSlideY As Single = 0
        Dim nLayer As Integer
        Dim NewPreX As Single
        Dim NewPreY As Single

        '入る前に変化後の音符のスラ－ドを処理する　親子関係でメソッド作成
        '順番 = (改) 位置→ハーフ→粒 (旧) ハーフ→移動→粒 → 位置

        Dim nLink As Integer = HalfCheck(Index)

        With cNote
            ' HalfCheck has already run, adjusting the pitch for accidentals and returning Index
            ' only when it handed a different-voice interval to cSharpFlat.
            nLayer = LayerIndex(Index)

            ' With no neighbour the offsets stay 0 and X is unchanged.
            If nLayer > 0 Then

                ' Offsets start at 6 pixels. For even voices, this note's dots add 5 each and a
                ' partner accidental adds 7.2. vSlideY is negated, so this note moves left by half
                ' of it while the partner moves right. Example: voice 4 with one dot and no
                ' accidental gives 11, so the partner moves +11 and this note -5.5.
                vSlideY = 6
                vSlideX = 6

                If .Voice(Index) Mod 2 = 0 Then
                    If .Dot(Index) > 0 Then
                        vSlideY += CSng(.Dot(Index) * 5)
                        vSlideX += CSng(.Dot(Index) * 5)
                    End If

                    If .LinkItem(nLayer) > 0 Then
                        Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(nLayer)), SharpFlat)
                        vSlideY += 7.2
                        vSlideX += 7.2
                        'ChangeXでSlide分逆移動
                        cSharpFlat.HalfMove(cn.Index, cn.LocationX + vSlideX, cn.LocationY, cn.Parent)
                    End If

                    vSlideY *= -1

                Else
                    ' For odd or unset voices, the partner's dots add 5 each, and 7.2 more only
                    ' when both notes carry accidentals. vSlideX is negated, so the partner moves
                    ' left and this note right. Example: with no dots or accidentals the partner
                    ' moves -6 and this note +3.
                    If .Dot(nLayer) > 0 Then
                        vSlideY += CSng(.Dot(nLayer) * 5)
                        vSlideX += CSng(.Dot(nLayer) * 5)
                    End If

                    If .LinkItem(nLayer) > 0 Then
                        Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(nLayer)), SharpFlat)
                        If .LinkItem(Index) > 0 Then
                            vSlideY += 7.2
                            vSlideX += 7.2
                        End If
                        'ChangeXでSlide分逆移動
                        cSharpFlat.HalfMove(cn.Index, cn.LocationX - vSlideX, cn.LocationY, cn.Parent)
                    End If

                    vSlideX *= -1

                    ' Only in this branch is this note's own accidental shifted, by the full
                    ' vSlideY.
                    If nLink > 0 Then
                        Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(Index)), SharpFlat)
                        cSharpFlat.HalfMove(cn.Index, cn.LocationX + vSlideY, cn.LocationY, cn.Parent)
                    End If

                End If
                'ChangeXでSlide分逆移動
                .LocationX(nLayer) = .LocationX(nLayer) + vSlideX
                ' The partner is re-preset without painting. Both notes then point at each other
                ' through Layer and store in Slide the offset each received, which MouseUp,
                ' Note_Move and Delete subtract to undo it.
                NewPreX = .LocationX(nLayer)
                NewPreY = .LocationY(nLayer)
                'Inverse colNote.Layer
                Note_PreSet(nLayer, .Voice(nLayer))
                .Slide(nLayer) = vSlideX
                .Layer(nLayer) = Index
                .Layer(Index) = nLayer
                .Slide(Index) = vSlideY / 2

                'ChangeXではない
                .Layer(Index) = nLayer
                .Layer(nLayer) = Index

                ' A hidden partner accidental is parked at the partner's new location.
                If .LinkItem(nLayer) > 0 Then
                    Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(nLayer)), SharpFlat)
                    If Not cn.Visible Then
                        cn.LocationX = NewPreX
                        cn.LocationY = NewPreY
                    End If
                End If
            End If

            'ChangeXではない
            .LocationX(Index) = (X + (vSlideY / 2))

        End With

        'ハーフ移動→は再度音符を描くサブラインを消して書き直し
        PasteAfter = nLayer
    End Function

    Public Function PasteAfter(ByVal Index As Integer, ByVal Canvas As PictureBox) As Integer

        Dim X As Single
        Dim Y As Single
        X = cNote.LocationX(Index)
        Y = cNote.LocationY(Index)

        '変更されたタイミング検索
        Dim nPosition As Short = GetPosition(X, Y)
        ' Same layering rules as the one-argument overload, but the GetVoice result is kept and
        ' passed on and everything is repainted on Canvas. Here this note's accidental moves by
        ' half of vSlideY in both branches.
        Dim sVoice As Short = GetVoice(Index)
        Dim vSlideX As Single = 0
        Dim vSlideY As Single = 0
        Dim nLayer As Integer
        Dim NewPreX As Single
        Dim NewPreY As Single

        '入る前に変化後の音符のスラ－ドを処理する　親子関係でメソッド作成
        '順番 = (改) 位置→ハーフ→粒 (旧) ハーフ→移動→粒 → 位置

        Dim nLink As Integer = HalfCheck(Index)

        With cNote
            nLayer = LayerIndex(Index)

            If nLayer > 0 Then

                vSlideY = 6
                vSlideX = 6

                If .Voice(Index) Mod 2 = 0 Then
                    If .Dot(Index) > 0 Then
                        vSlideY += CSng(.Dot(Index) * 5)
                        vSlideX += CSng(.Dot(Index) * 5)
                    End If

                    If .LinkItem(nLayer) > 0 Then
                        Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(nLayer)), SharpFlat)
                        vSlideY += 7.2
                        vSlideX += 7.2
                        'ChangeXでSlide分逆移動
                        cSharpFlat.HalfMove(cn.Index, cn.LocationX + vSlideX, cn.LocationY, cn.Parent)
                    End If

                    vSlideY *= -1

                Else
                    If .Dot(nLayer) > 0 Then
                        vSlideY += CSng(.Dot(nLayer) * 5)
                        vSlideX += CSng(.Dot(nLayer) * 5)
                    End If

                    If .LinkItem(nLayer) > 0 Then
                        Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(nLayer)), SharpFlat)
                        If .LinkItem(Index) > 0 Then
                            vSlideY += 7.2
                            vSlideX += 7.2
                        End If
                        'ChangeXでSlide分逆移動
                        cSharpFlat.HalfMove(cn.Index, cn.LocationX - vSlideX, cn.LocationY, cn.Parent)
                    End If

                    vSlideX *= -1
                End If

                If nLink > 0 Then
                    Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(Index)), SharpFlat)
                    cSharpFlat.HalfMove(cn.Index, CSng(cn.LocationX + (vSlideY * 0.5)), cn.LocationY, cn.Parent)
                End If

                'ChangeXでSlide分逆移動
                NewPreX = .LocationX(nLayer) + vSlideX
                NewPreY = .LocationY(nLayer)
                ' The partner is moved by re-presetting it at the offset X, which also paints it.
                Note_PreSet(nLayer, NewPreX, NewPreY, .Voice(nLayer), Canvas)
                .Slide(nLayer) = vSlideX
                .Layer(nLayer) = Index
                .Layer(Index) = nLayer
                .Slide(Index) = vSlideY / 2

                'ChangeXではない
                .Layer(Index) = nLayer
                .Layer(nLayer) = Index

                If .LinkItem(nLayer) > 0 Then
                    Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(nLayer)), SharpFlat)
                    If Not cn.Visible Then
                        cn.LocationX = NewPreX
                        cn.LocationY = NewPreY
                    End If
                End If
            End If

            '消去が先(行き過ぎて消える）の筈なのだが表示／非表示しないと消えない
            Note_Erase(Index, True, Canvas)
            ' This note is erased with PreNotes set and painted again at its offset X in the voice
            ' GetVoice gave. PreNotesChange afterwards refreshes the previous note of that voice.
            Note_PreSet(Index, (X + (vSlideY / 2)), Y, sVoice, Canvas)

        End With

        Dim nRet As Integer = nLayer
        PreNotesChange(Index, sVoice, Canvas)
        Return nRet
    End Function

    '音符の変更作業 的にPasteAfter
    Public Sub PreNotesChange(ByVal Index As Integer, ByVal Voice As Short)

        '変更時必要条件
        Dim sArea As Integer = cNote(Index)       ' ＸX座標（エリアインデックス）
        ' The 1-based slot of the note inside its bar; a note on slot 1 has no earlier note in the
        ' bar to refresh. Example: 8 slots per bar and area 11 give (10 Mod 8) + 1 = 3.
        Dim nPosition As Integer = (sArea - 1) Mod (Score.TimeSignature_Upper * Score.Resolution) + 1
        If nPosition > 1 Then

            '音符の検索
            Dim sPreArea As Short
            Dim nPreIndex As Integer
            Dim sPreVoice As Short
            Dim iLast As Integer
            Dim PreNotesIndex As Integer

            ' Finds the nearest earlier note in the bar cache with exactly the same Voice,
            ' stopping early once it sits in the area just before this one.
            For iLast = 1 To colTNotes.Count
                Dim cn As clsNotes = CType(colTNotes.Item(iLast), clsNotes)
                PreNotesIndex = CInt(colTNotesIndex.Item(iLast))
                With cn
                    If cn(PreNotesIndex) < sArea And _
                                Not .NoteIndex(PreNotesIndex) = Index And _
                                .Voice(PreNotesIndex) = Voice And _
                                cn(PreNotesIndex) > sPreArea Then
                        nPreIndex = .NoteIndex(PreNotesIndex)
                        sPreArea = CShort(cn(PreNotesIndex))
                        If sPreArea = sArea - 1 Then Exit For
                    End If
                End With
            Next iLast

            '重なった音符がある場合処理を行う

            If nPreIndex > 0 Then
                ' Only a positive voice is passed on; 0 lets Note_PreSet derive it.
                If cNote.Voice(nPreIndex) > 0 Then
                    sPreVoice = cNote.Voice(nPreIndex)
                Else
                    sPreVoice = 0
                End If
                Dim nPreNotesPosition As Integer
                nPreNotesPosition = (cNote(nPreIndex) - 1) _
                    Mod (Score.TimeSignature_Upper * Score.Resolution) + 1

                'TieをはずしてSetNotJaryoではない
                If Not cNote.Enabled(Index) Then
                    ' If this note has been disabled, the earlier note is always re-preset so its
                    ' length can grow. Otherwise it is re-preset only when its Duration differs
                    ' from (slot - earlier slot) / 4, the difference of the two bracketed terms.
                    ' Example: an earlier note on slot 1 and this one on slot 3 give 4/4 - 2/4 =
                    ' 0.5.
                    Note_PreSet(nPreIndex, sPreVoice)
                ElseIf Not cNote.Duration(nPreIndex) = 1 * ((4 - nPreNotesPosition + 1) / 4) - 1 * ((4 - nPosition + 1) / 4) Then
                    Note_PreSet(nPreIndex, sPreVoice)
                End If
            End If
        End If

    End Sub

    Public Sub PreNotesChange(ByVal Index As Integer, ByVal Voice As Short, ByVal Canvas As PictureBox)

        '変更時必要条件
        Dim sArea As Integer = cNote(Index)       ' ＸX座標（エリアインデックス）
        ' Same search and test as the two-argument overload, but the earlier note is erased and
        ' painted again at its stored location instead of being preset silently.
        Dim nPosition As Integer = (sArea - 1) Mod (Score.TimeSignature_Upper * Score.Resolution) + 1
        If nPosition > 1 Then

            '音符の検索
            Dim sPreArea As Short
            Dim nPreIndex As Integer
            Dim sPreVoice As Short
            Dim iLast As Integer
            Dim PreNotesIndex As Integer

            For iLast = 1 To colTNotes.Count
                Dim cn As clsNotes = CType(colTNotes.Item(iLast), clsNotes)
                PreNotesIndex = CInt(colTNotesIndex.Item(iLast))
                With cn
                    If cn(PreNotesIndex) < sArea _
                            And Not .NoteIndex(PreNotesIndex) = Index _
                            And .Voice(PreNotesIndex) = Voice _
                            And cn(PreNotesIndex) > sPreArea Then
                        nPreIndex = .NoteIndex(PreNotesIndex)
                        sPreArea = CShort(cn(PreNotesIndex))
                        If sPreArea = sArea - 1 Then Exit For
                    End If
                End With
            Next iLast


            If nPreIndex > 0 Then
                If cNote.Voice(nPreIndex) > 0 Then
                    sPreVoice = cNote.Voice(nPreIndex)
                Else
                    sPreVoice = 0
                End If
                Dim nPreNotesPosition As Integer
                nPreNotesPosition = (cNote(nPreIndex) - 1) _
                    Mod (Score.TimeSignature_Upper * Score.Resolution) + 1

                If Not cNote.Enabled(Index) Then
                    Dim sngX As Single = cNote.LocationX(nPreIndex)
                    Dim sngY As Single = cNote.LocationY(nPreIndex)
                    Note_Erase(nPreIndex, False, Canvas)
                    Note_PreSet(nPreIndex, sngX, sngY, sPreVoice, Canvas)
                ElseIf Not cNote.Duration(nPreIndex) = 1 * ((4 - nPreNotesPosition + 1) / 4) - 1 * ((4 - nPosition + 1) / 4) Then
                    Dim sngX As Single = cNote.LocationX(nPreIndex)
                    Dim sngY As Single = cNote.LocationY(nPreIndex)
                    Note_Erase(nPreIndex, False, Canvas)
                    Note_PreSet(nPreIndex, sngX, sngY, sPreVoice, Canvas)
                End If
            End If
        End If

    End Sub

    '追加された音符に対するAfterハーフ判定
    Private Function HalfCheck(ByVal Index As Integer) As Integer

        With cNote
            ' Runs only when accidentals exist and the note has a positive voice. The default
            ' result 0 means no interval was handed to cSharpFlat.
            If colSharpFlat.Count > 0 And .Voice(Index) > 0 Then
                Dim i As Integer
                Dim sFoundArea As Short
                Dim nIndex As Integer

                If .LinkItem(Index) > 0 Then
                    Dim cn As SharpFlat = CType(colSharpFlat(.LinkItem(Index)), SharpFlat)
                    ' The note's own accidental no longer sits on its position, so the accidental
                    ' is disabled. Notes that took their pitch from it through LinkOther are
                    ' relinked to the latest earlier note in the cache with an accidental at that
                    ' position, or else get the plain pitch from GetPitchNumber.
                    If cn.Position <> .Position(Index) Then
                        cSharpFlat.HalfDisable(cn.Index)
                        For i = 1 To colTNotes.Count
                            Dim cnTemp As clsNotes = CType(colTNotes.Item(i), clsNotes)
                            Dim TNotesIndex As Integer = CInt(colTNotesIndex.Item(i))
                            With (cnTemp)
                                If .Enabled(TNotesIndex) And .Position(TNotesIndex) = cn.Position And .LinkItem(TNotesIndex) > 0 Then
                                    If cnTemp(TNotesIndex) > sFoundArea And cnTemp(TNotesIndex) < cNote(Index) Then
                                        sFoundArea = CShort(cnTemp(TNotesIndex))
                                        nIndex = .NoteIndex(TNotesIndex)
                                    End If
                                End If
                            End With
                        Next i
                        i = 0
                        Dim cnOther As clsNotes
                        ' i counts items of colNotes and serves as the note index for the indexed
                        ' properties.
                        For Each cnOther In colNotes
                            With cnOther
                                i += 1
                                If .Enabled(i) And .LinkOther(i) = cn.Index And cn.Enabled Then
                                    If nIndex > 0 Then
                                        .PitchNumber(i) = cNote.PitchNumber(nIndex)
                                        .LinkOther(i) = nIndex
                                    Else
                                        .PitchNumber(i) = GetPitchNumber(.Position(i), False, cnOther(i))
                                    End If
                                End If
                            End With
                        Next
                    Else
                        ' Still on the accidental's position: the accidental is shown again if
                        ' hidden, the pitch saved in UnDoPitchNumber is restored, and nothing
                        ' further is checked.
                        If Not cn.Visible Then
                            cSharpFlat.HalfVisible(cn.Index, True)
                        End If
                        .PitchNumber(Index) = UnDoPitchNumber
                        Exit Function
                    End If
                End If

                ' sFoundArea is not reset, so this search only takes notes after the area found
                ' above.
                i = 0
                nIndex = 0

                ' Looks for the nearest note at or before this area, at the same position, other
                ' than this note, that carries an accidental.
                For i = 1 To colTNotes.Count
                    Dim cn As clsNotes = CType(colTNotes.Item(i), clsNotes)
                    Dim TNotesIndex As Integer = CInt(colTNotesIndex.Item(i))
                    With (cn)
                        If .Enabled(TNotesIndex) And .Position(TNotesIndex) = cNote.Position(Index) And .LinkItem(TNotesIndex) > 0 And cn(TNotesIndex) > sFoundArea _
                        And cn(TNotesIndex) <= cNote(Index) And .NoteIndex(TNotesIndex) <> cNote.NoteIndex(Index) Then
                            sFoundArea = CShort(cn(TNotesIndex))
                            nIndex = .NoteIndex(TNotesIndex)
                        End If
                    End With
                Next i

                If nIndex > 0 Then 'シャープがある場合
                    Dim nPitchInterval As Short

                    ' Example: if that note has pitch 61 and this one 60, the interval is 1. With
                    ' a different voice the interval goes to cSharpFlat.HalfInterval and Index is
                    ' returned; with the same voice this pitch rises to 61 and the accidental is
                    ' recorded in LinkOther.
                    nPitchInterval = .PitchNumber(nIndex) - .PitchNumber(Index)

                    Dim csTemp As SharpFlat = CType(colSharpFlat(cNote.LinkItem(nIndex)), SharpFlat)

                    If Not .Voice(nIndex) = .Voice(Index) Then
                        cSharpFlat.HalfInterval(csTemp.Name, Index, nPitchInterval)
                        HalfCheck = Index
                    Else
                        .PitchNumber(Index) += nPitchInterval
                        .LinkOther(Index) = csTemp.Index
                    End If
                Else
                    ' No accidental applies, so the link is cleared; PitchNumber keeps its value.
                    .LinkOther(Index) = 0
                End If

            End If
        End With

    End Function

    '付点の描画メソッド
    Private Sub Dot_Paint(ByVal Index As Integer, ByVal Quantity As Short, ByVal Canvas As PictureBox, ByVal Color As Brush)

        'フォントにより可視度のこと
        Dim X As Single
        Dim Y As Single

        ' The first dot sits 9 pixels right of the head, 3 pixels higher on odd positions read
        ' late-bound from the collection. X grows by 4 * (i - 1) each pass, cumulatively, so dots
        ' land at +9, +13 and +21.
        X = (cNote.LocationX(Index) + 9)
        Y = cNote.LocationY(Index)
        Y = Y - (3.0F * (colNotes(Index).nPosition Mod 2))

        For i As Integer = 1 To Quantity
            Dim rect As RectangleF
            X += (4 * (i - 1))
            rect = New Rectangle(CInt(X), CInt(Y + NoteAdjustY), 0, 0)
            flagGraphics.DrawString(".", fNote, Color, rect, StringFormat)
        Next i

    End Sub

    '------------------------------------------------------------------------------------
    ' Note object area ENDs
    '------------------------------------------------------------------------------------

    '-----------------------------------------------------------------------
    '    Lyaer・タイ処理・移動処理・削除処理
    '-----------------------------------------------------------------------

    Public Sub Tie_Paint(ByVal Index1 As Integer, ByVal Index2 As Integer, ByVal Canvas As PictureBox)

        Dim X As Single
        Dim Y As Single
        X = cNote.LocationX(Index1)
        Y = cNote.LocationY(Index1)
        Dim NewX As Single
        Dim NewY As Single
        NewX = cNote.LocationX(Index2)
        NewY = cNote.LocationY(Index2)

        Dim pPen As New Pen(Color.Black, 1)
        Dim nVoice As Short = cNote.Voice(Index1)
        ' sHig is 1 for odd voices and -1 for even ones. GDI+ measures arc angles clockwise from
        ' the x-axis with y pointing down, so positive angles draw the arc below the heads and
        ' negative ones above.
        Dim sHig As Short = CShort(((nVoice Mod 2) * 2) - 1)
        'High or Low
        Dim vWidth As Single
        Dim vHeight As Single
        vHeight = 30
        vWidth = NewX - X
        ' The arc box is 30 pixels high, centred on the first head's Y, and reaches from the first
        ' head to the second. A start of 1000 / width and a sweep of 180 minus twice that trim the
        ' ends; width 100 gives a start of 10 and a sweep of 160 degrees.
        Dim vNumber As Single = 1000 / vWidth
        Dim x2 As Single = X
        Dim y2 As Single = Y - (vHeight / 2)

        If cNote.Steps(Index1) = cNote.Steps(Index2) Then
            flagGraphics.DrawArc(pPen, x2, y2, vWidth, vHeight, vNumber * sHig, (180 - (vNumber * 2)) * sHig)
        Else
            'Widthの設定
            vWidth = StepWidth + 20 - X + NoteWidth * 3 / 4
            'NoVisible型のTie Paint
            vNumber = 1000 / vWidth
            ' Across rows, the first arc runs from the first head to three-quarters of a NoteWidth
            ' past the row end at StepWidth + 20. The band right of the row end, twice the arc
            ' height tall, is then filled white.
            flagGraphics.DrawArc(pPen, x2, y2, vWidth, vHeight, vNumber * sHig, (180 - (vNumber * 2)) * sHig)

            Dim rect As Rectangle
            '後の部分(タイの一個めだけ変化した場合)
            'BackAreaResize & Rectangle
            rect = _
                New Rectangle(StepWidth + 20 + 1, CInt(Y - vHeight), Canvas.Width - (StepWidth + 20), CInt(vHeight * 2))
            flagGraphics.FillRectangle(Brushes.White, rect)

            'Newを求める
            Dim sArea As Short
            sArea = CShort(NotesArea(NewX, NewY))

            'Newを求める
            Dim vLow As Single
            ' The second arc's width uses the X of the slot before the second note, and its box is
            ' placed so its right edge falls on the second head.
            vLow = NotesAreaX(sArea - 1)

            'Pasteをすると重複して描かれた古い図形が消えない
            'Widthの設定
            vWidth = StepWidth + 20 - vLow + NoteWidth * 3 / 4
            vNumber = 1000 / vWidth

            'NoVisible型のTie Paint
            Dim x3 As Single
            Dim vCos As Single
            Dim vAngle As Single
            x3 = vWidth / 2
            vCos = x3 - (NoteWidth * 3 / 4)
            ' Sweep for the second arc: x3 is half the width, vCos is x3 less three-quarters of
            ' NoteWidth, and the result is acos(vCos / x3) in degrees minus 40. Example: width 100
            ' and NoteWidth 20 give acos(35 / 50) ≈ 45.6, so about 5.6 degrees.
            vAngle = CSng(Math.Acos(vCos / x3) * (180 / Math.PI) - 40) 'Get original Angle
            x2 = NewX - vWidth
            y2 = NewY - (vHeight / 2)
            flagGraphics.DrawArc(pPen, x2, y2, vWidth, vHeight, vNumber * sHig, vAngle * sHig)

        End If

        ' The bitmap is pushed to the PictureBox, and the pen created here is disposed.
        Canvas.BackgroundImage = flagScore
        Canvas.Invalidate()
        pPen.Dispose()

    End Sub

    '-----------------------------------------------------------------------
    '　クラスの内部処理関数
    '	クラス：音符オブジェクト(clsNotes)
    '   音符オブジェクトの機能を補助する処理
    '   必要なとき以外は外部に公開しない
    '-----------------------------------------------------------------------
    Private Function GetDuration(ByVal Index As Integer, ByVal Voice As Short) As Single

        'Note_PreSet SetNotJaryo
        Dim sAreasPerBar As Short = Score.TimeSignature_Upper * Score.Resolution
        ' Gives the length from this note to the next note of the same voice in its bar, or to the
        ' bar end. sAreasPerBar holds the slots per bar. Example:
        ' 4/4 with Resolution 2 gives 8 slots, 1.0 per bar and 0.125 per slot; area 3 with the
        ' next note at 5 gives 0.25.
        Dim NotesLength As Single = CSng(Score.TimeSignature_Upper * _
            (1.0 / Score.TimeSignature_Lower))
        Dim nLengthInterval As Single = NotesLength / sAreasPerBar
        Dim sArea As Integer = cNote(Index)
        Dim sPosition As Short = CShort((sArea - 1) Mod sAreasPerBar + 1)
        Dim nBar As Short = CShort((sArea - 1) \ sAreasPerBar + 1)
        Dim sNextArea As Short

        For i As Integer = 1 To colNotes.Count
            With (cNote)
                If .Enabled(i) Then
                    ' Only enabled notes in the same bar with exactly this voice and a later area
                    ' count, and the smallest such area wins.
                    If .Bar(i) = nBar And .Voice(i) = Voice And cNote(i) > sArea Then
                        If cNote(i) < sNextArea Or sNextArea = 0 Then
                            sNextArea = CShort(cNote(i))
                        End If
                    End If
                End If
            End With
        Next i

        If sNextArea > 0 Then
            Return (sNextArea - sArea) * nLengthInterval
        Else
            ' With no later note, the length is the rest of the bar, rounded to four decimals.
            ' Example with 8 slots and 1.0 per bar: slot 3 gives 1.0 - 0.125 × 2 = 0.75.
            Return CSng(CInt((NotesLength - nLengthInterval * (sPosition - 1)) * 10000) / 10000)
        End If
    End Function

End Class
