#Region "<< Chord Class >>"
'********************************************************************************
'  frmChord : Chord Class
'*******************************************************************************

Public Class frmChord

    ''' <summary>
    ''' Notes actually drawn by the last build, in drawing order. TimerPlay_Tick plays from this
    ''' collection, so whichever of Build_All or the per-voice builds ran last decides what is
    ''' heard.
    ''' </summary>
    Dim colViewNote As New Collection          'View Chord Note collection
    ''' <summary>
    ''' Candidate ChordNote values for every voice, filled by ChordBuild in ascending pitch order.
    ''' Every Build_* method reads from it without changing it.
    ''' </summary>
    Dim colChordNote As New Collection         'Chord possible Note collection
    ''' <summary>
    ''' Swatch and caption labels created by LabelColor. They are kept here so that ChordBuild and
    ''' EraseChord(False) can dispose them before a new legend is drawn.
    ''' </summary>
    Dim colColorLabel As New Collection        'Color label
    ''' <summary>
    ''' Flags indexed by ChordNote.Order: 1 means a note of that order was drawn by Build_All. Index
    ''' 9 is filled by LabelColor from index 2, so the order-2 legend entry is shown last.
    ''' </summary>
    Dim aryOrderColor(9) As Short
    Dim SlideWidth As Short = 12                  '表示コード間の距離　縮小時
    ''' <summary>
    ''' Above 0 it is the 1-based index of the next colViewNote item to play. At 0 and below it
    ''' counts the silent ticks after the last note.
    ''' </summary>
    Dim PlayCount As Short                        'タイマープレイ用
    ''' <summary>
    ''' Chord currently shown. Its default indexer gives pitch classes relative to the key: slot 0
    ''' is the bass and slots 1 to 8 are the other chord tones.
    ''' </summary>
    Dim CurChord As Chord

    ''' <summary>
    ''' Base x coordinate of the chord column on picChord. EraseChord, the slide test and accidental
    ''' placement all measure from it.
    ''' </summary>
    Dim X As Integer
    ''' <summary>
    ''' Area used for every Score lookup. ChordBuild maps an argument of 0 to area 1.
    ''' </summary>
    Dim Area As Integer
    ''' <summary>
    ''' Negative offsets that shift picChord up and left inside the form. Load and Resize add picY
    ''' back when stacking the panel and the tree below it.
    ''' </summary>
    Dim picY As Integer = -42
    Dim picX As Integer = -6

#Region "<< データー型の宣言 >>"
    'ビュー　Note
    Public Structure ChordNote
        ''' <summary>
        ''' 1-based sequence number given in creation order across all voices.
        ''' </summary>
        Dim Index As Integer                           '連番
        Dim LocationX As Integer                       '表示位置X
        Dim LocationY As Integer                       '表示位置Y
        ''' <summary>
        ''' Index of the CurChord slot the pitch matched, with 0 for the bass. It selects the note
        ''' colour in ChordColor and the legend flag in aryOrderColor.
        ''' </summary>
        Dim Order As Short                             'ソート
        Dim PitchNumber As Short                       '音程
        ''' <summary>
        ''' Staff position from GetPosition. The draw passes compare these values to find notes that
        ''' clash or sit one step apart.
        ''' </summary>
        Dim Position As Short                          '位置
        Dim Voice As Short                             '声部
    End Structure

    Public Structure ColorLabel
        Dim LabelColor As Color
        Dim Order As Short
    End Structure

#End Region
#Region "<< コードの組み立て >>"
    '********************************************************************************
    'コードを組む   :  コードコレクションからView Chord を作る
    '               :  クリックにより呼び出される
    '*******************************************************************************
    Public Sub ChordBuild(ByVal ChordIndex As Integer, ByVal cArea As Integer)
        Dim n As Integer
        Dim BassPitch As Integer
        Dim SopranoPitch As Integer
        ' An area of 0 means no area was chosen. The lookups below still need a valid index, so
        ' area 1 is used for them, while cArea itself keeps the filters switched off.
        If cArea = 0 Then
            Area = 1
        Else
            Area = cArea
        End If

        ' tonal is the key's offset in semitones: Tonality * 7, and CInt(True) = -1 takes away 3
        ' more for minor. Example: Tonality 1 major gives 7, and Tonality -2 minor gives -14 - 3 =
        ' -17.
        Dim tonal As Short = CShort((Score.Tonality(Area) * 7) + (CInt(Score.IsMinor(Area)) * 3))
        pnlChord.Visible = False                                              'パネルを消す
        ' The chord is fetched from colChords by its index converted to a string key.
        CurChord = colChords(CStr(ChordIndex))
        ToolStriplblName.Text = fMessage.ChordName(CShort(ChordIndex))
        'Chord Name
        Dim ChordName1 As String = New String(CChar(""), 0)
        Dim ChordName2 As String = New String(CChar(""), 0)
        Dim ChordName3 As String = New String(CChar(""), 0)
        Dim buf As Short

        With CurChord
            ' The stored root name is turned back into a number, moved into the key by tonal and
            ' offset by 60, then spelled with GetNoteString. Characters 5 to 9 of that text,
            ' trimmed, give the displayed root.
            buf = CShort(StringToNumber(.ChordName1) + 60 + tonal)
            ChordName1 = GetNoteString(buf, Area).Substring(5, 5).TrimEnd
            ChordName2 = .ChordName2
            If .ChordName3 <> "" Then
                buf = CShort(StringToNumber(.ChordName3) + 60 + tonal)
                ChordName3 = GetNoteString(buf, Area).Substring(5, 5).TrimEnd
            End If

            ToolStriplblChordName.Text = ChordName1 + ChordName2
            If .ChordName3 <> "" Then
                ToolStriplblChordName.Text += "/" + ChordName3
            End If

        End With
        'ステータスバー
        ToolStriplblKey.Text = fIndicator.KeyString(Score.Tonality(Area), Score.IsMinor(Area)).Substring(0, 5).TrimEnd
        'コード　Noteコレクションを作る
        colChordNote.Clear()
        ' Old legend flags are cleared before the new build sets them. Slot 9 is left alone
        ' because LabelColor overwrites it from slot 2 on every run.
        For iClear As Integer = 0 To 8
            aryOrderColor(iClear) = 0                                           'オーダーカラー
        Next iClear
        ' Labels from the previous legend are disposed here, so their colour panel is emptied
        ' before Build_All adds new ones.
        For Each lbl As System.Windows.Forms.Label In colColorLabel             'ラベルの開放
            lbl.Dispose()
        Next lbl

        ' With an area chosen, SopranoPitch and BassPitch come from the pitches of voice 4 (soprano) and voice 1
        ' (bass) in that area. Without one, they are the outer ends of the whole range.
        If cArea > 0 Then
            SopranoPitch = cCorrect.GetNotePitch(Area, 4, False)
            BassPitch = cCorrect.GetNotePitch(Area, 1, False)
        Else
            SopranoPitch = Score.RangeSopH
            BassPitch = Score.RangeBasL
        End If

        ' The chord column starts 7 pixels further right for each sharp or flat in the key
        ' signature. Example: Tonality -3 gives 70 + 21 plus half of NoteWidth.
        X = CInt(70 + 7 * Math.Abs(Score.Tonality(Area)) + NoteWidth / 2)
        Dim iwk As Short = Score.RangeBasL
        ' Every pitch from the lowest bass to the highest soprano is tested once, in ascending
        ' order. For each voice whose range contains the pitch, at most one candidate is added, so
        ' colChordNote comes out sorted by pitch with voices 1 to 4 within one pitch.
        Do While iwk <= Score.RangeSopH
            If iwk <= Score.RangeBasH Then
                ' VB Mod keeps the dividend's sign, and the +60 keeps the dividend non-negative
                ' for the usual ranges, so the result is a pitch class from 0 to 11 relative to
                ' the key. Example: tonal 7 and iwk 67 give 120 Mod 12 = 0.
                If CurChord(0) = (iwk + 60 - tonal) Mod 12 Then
                    ' Exercise filter for a chosen area. When IsBase is set, the bass may only
                    ' take exactly pitch BassPitch. With cArea = 0 the filter never applies.
                    If Not (Score.IsExercises And Score.IsBase(Area) And iwk <> BassPitch And cArea > 0) Then
                        Dim Cnote As New ChordNote
                        ' n is shared by all four voice branches, so Index numbers the candidates
                        ' across voices in the order they are added.
                        n += 1                                                  '連番
                        Cnote.Index = n
                        Cnote.LocationX = X
                        Cnote.PitchNumber = iwk
                        Cnote.Position = GetPosition(iwk, 1, CShort(Area), ChordIndex) '位置
                        Cnote.Voice = 1                                         '声部
                        Cnote.LocationY = CInt(PositionY(Cnote.Position, 1))
                        ' Bass candidates always get order 0, so they are drawn black and listed
                        ' under legend slot 0.
                        Cnote.Order = 0
                        colChordNote.Add(Cnote)
                    End If
                End If
            End If

            If (iwk >= Score.RangeTnrL) And (iwk <= Score.RangeTnrH) Then
                'テノール
                For n1 As Integer = 1 To 8
                    ' Slots 1 to 8 are tried in order, and Exit For keeps only the first slot
                    ' whose pitch class matches. That slot number becomes the note's Order and so
                    ' its colour.
                    If CurChord(n1) = ((iwk + 60 - tonal) Mod 12) Then
                        ' Same filter for the tenor: with IsBase set, nothing below BassPitch.
                        If Not (Score.IsExercises And Score.IsBase(Area) And iwk < BassPitch And cArea > 0) Then
                            Dim Cnote As New ChordNote
                            n += 1                                              '連番
                            Cnote.Index = n
                            Cnote.LocationX = X
                            Cnote.PitchNumber = iwk
                            Cnote.Position = GetPosition(iwk, 2, CShort(Area), ChordIndex) '位置
                            Cnote.Voice = 2                                     '声部
                            Cnote.LocationY = CInt(PositionY(Cnote.Position, 1))
                            Cnote.Order = CShort(n1)
                            colChordNote.Add(Cnote)
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Alto candidates use the same slot matching as the tenor, but their exercise filter
            ' depends on SopranoPitch instead of BassPitch.
            If (iwk >= Score.RangeAltL) And (iwk <= Score.RangeAltH) Then
                For n1 As Integer = 1 To 8
                    If CurChord(n1) = ((iwk + 60 - tonal) Mod 12) Then
                        ' When IsBase is not set, the alto drops pitches above SopranoPitch. With cArea =
                        ' 0, SopranoPitch is RangeSopH, which no pitch in the loop exceeds, so nothing is
                        ' dropped.
                        If Not (Score.IsExercises And (Not Score.IsBase(Area)) And iwk > SopranoPitch) Then
                            Dim Cnote As New ChordNote
                            n += 1                                              '連番
                            Cnote.Index = n
                            Cnote.LocationX = X
                            Cnote.PitchNumber = iwk
                            Cnote.Position = GetPosition(iwk, 3, CShort(Area), ChordIndex) '位置
                            Cnote.Voice = 3                                     '声部
                            Cnote.LocationY = CInt(PositionY(Cnote.Position, 1))
                            Cnote.Order = CShort(n1)
                            colChordNote.Add(Cnote)
                            Exit For
                        End If
                    End If
                Next
            End If
            If (iwk >= Score.RangeSopL) And (iwk <= Score.RangeSopH) Then
                For n1 As Integer = 1 To 8
                    If CurChord(n1) = ((iwk + 60 - tonal) Mod 12) Then
                        ' This is the same upper-limit filter as the alto's. With an area chosen,
                        ' soprano candidates above voice 4's current pitch are dropped unless
                        ' IsBase is set.
                        If Not (Score.IsExercises And Score.IsBase(Area) = False And iwk > SopranoPitch) Then
                            Dim Cnote As New ChordNote
                            n += 1                                              '連番
                            Cnote.Index = n
                            Cnote.LocationX = X
                            Cnote.PitchNumber = iwk
                            Cnote.Position = GetPosition(iwk, 4, CShort(Area), ChordIndex) '位置
                            Cnote.Voice = 4                                     '声部
                            Cnote.LocationY = CInt(PositionY(Cnote.Position, 1))
                            Cnote.Order = CShort(n1)
                            colChordNote.Add(Cnote)
                            Exit For
                        End If
                    End If
                Next
            End If
            iwk += 1S
        Loop

        ' Everything is drawn while the panel is hidden. It is shown again only after Build_All
        ' has added the new legend labels to it.
        Build_All()
        pnlChord.Visible = True
    End Sub

    ''' <summary>
    ''' Clears the chord column by painting a light yellow rectangle around X and redrawing the
    ''' staff lines. It draws directly on the control's Graphics, so anything else that repaints
    ''' picChord may cover it.
    ''' </summary>
    Private Sub EraseChord(ByVal IsSolo As Boolean)
        Dim Gr As System.Drawing.Graphics = Me.picChord.CreateGraphics
        Dim nt As Short = 25
        Dim w As Integer = 40
        Dim sx, sy, sx1, sy1 As Integer
        ' The cleared strip is 65 pixels wide and centred on X. Example: with X = 100 it starts at
        ' CInt(67.5), which rounds to 68.
        sx = CInt(X - ((w + nt) / 2))
        sx1 = w + nt
        sy = 100
        sy1 = sy + 112 + 800
        Dim r As New Rectangle(sx, sy - 24, sx1, sy1)              '範囲設定
        Gr.FillRectangle(Brushes.LightYellow, r)
        For h As Integer = 1 To 2
            For i As Integer = 1 To 5
                Gr.DrawLine(Pens.Black, sx, sy, sx + w + nt, sy)
                If i = 5 Then
                    Exit For
                End If
                sy = sy + 8
            Next i
            sy = sy + 56
        Next h
        Gr.Dispose()
        ' Per-voice redraws pass True, so the legend from the last full build stays visible. A
        ' full build passes False, which disposes the legend labels.
        If IsSolo = False Then
            For Each lbl In colColorLabel        'Color Labelの削除
                lbl.Dispose()
            Next lbl
        End If

    End Sub

#End Region
#Region "<< 初期設定 >>"
    ''' <summary>
    ''' Places the form at the left edge under the indicator form, sizes it from the container
    ''' panel, and stacks picChord, pnlChord and tvwChord from top to bottom.
    ''' </summary>
    Private Sub frmChord_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 0
        Me.Top = fIndicator.Height
        ' The width scales with the current auto-scale width: 180 units at a scale width of 6.
        Me.Width = 180 * CurrentAutoScaleDimensions.Width / 6
        Me.Height = fBase.SplitContainer3.Panel1.Height - fControl.Height
        With picChord
            .Width = Me.ClientRectangle.Width + 10
            ' picChord is made 10 pixels wider than the client area and offset by picX and picY,
            ' so its left and top margins fall outside the form.
            .Location() = New System.Drawing.Point(picX, picY)                        ' 図面の開始位置
        End With
        With pnlChord
            ' Adding the negative picY places the panel directly under the visible part of the
            ' picture.
            .Location() = New System.Drawing.Point(0, picChord.Height + picY)
            .Size() = New System.Drawing.Size(Me.ClientRectangle.Width - 2, 32)
        End With
        With tvwChord
            .Location() = New System.Drawing.Point(0, picChord.Height + picY + pnlChord.Height)
        End With

        ToolStriplblChordName.Width = 70

        'Tag設定
        With fMessage
            ' Tooltip and menu texts come from fMessage.StringWord by fixed index.
            ToolStriplblKey.ToolTipText = .StringWord(64)
            ToolStriplblName.ToolTipText = .StringWord(65)
            ToolStriplblChordName.ToolTipText = .StringWord(66)
            WholeToolStripSplit.ToolTipText = .StringWord(67)
            ToolStripbtnPlay.ToolTipText = .StringWord(68)
            'Voice
            SopranoToolStripMenuItem1.Text = .StringWord(107)
            AltoToolStripMenuItem1.Text = .StringWord(106)
            TenorToolStripMenuItem1.Text = .StringWord(105)
            BassToolStripMenuItem1.Text = .StringWord(104)
        End With

        Score_Initialize(picChord, False)

    End Sub
#End Region
#Region "<< Note Paint for Create Chord >>"

    ''' <summary>
    ''' Decides whether a pitch needs an accidental in the current area. An empty string means no
    ''' accidental. Otherwise the result is a one-character sign code followed by the index just
    ''' below the pitch in the area's table. Callers use only the first character.
    ''' </summary>
    Private Function HalfCheck(ByVal PitchNumber As Short) As String
        Dim ht As String = ""
        ' Same key offset as in ChordBuild, used to reduce the pitch to a pitch class relative to
        ' the key before comparing it with CurChord slots.
        Dim tonal As Short = CShort((Score.Tonality(Area) * 7) + (CInt(Score.IsMinor(Area)) * 3))
        Dim SharpCheckPitch As Short = CurChord(3)                                         '♯判定用に使う
        Dim FifthPitch As Short = CurChord(5)
        Dim SeventhPitch As Short = CurChord(7)
        Dim str As String = ""
        ' When Invert is 1, the bass slot replaces slot 3 as the pitch class checked by the group
        ' 7 to 10 branch.
        If CurChord.Invert = 1 Then
            SharpCheckPitch = CurChord(0)
        End If
        ' ArrayTonality(Area, ...) is scanned upward. An exact match means the pitch belongs to
        ' the area's table and needs no sign. The first larger entry shows the pitch lies between
        ' entries i1 - 1 and i1. If no entry reaches the pitch, the result stays empty.
        For i1 As Integer = 0 To 59
            If ArrayTonality(Area, i1) = PitchNumber Then
                str = ""
                Exit For
            End If
            If ArrayTonality(Area, i1) > PitchNumber Then
                ' The branches are tested in order and the first match wins. For example, group 9
                ' at slot SharpCheckPitch takes the 7th branch, not the dim 7 branch. The sign depends on how
                ' the area's entry differs from ArrayDefaultTonality at the same index, or at i1 -
                ' 1 in the branches that look at the note below.
                If CurChord.Minor And (((PitchNumber + 60 - tonal) Mod 12) = FifthPitch) Then   '短調シンボル
                    If ArrayTonality(Area, i1) < ArrayDefaultTonality(i1) Then            'シャープ' minor
                        ht = "/"
                    ElseIf ArrayTonality(Area, i1) > ArrayDefaultTonality(i1) Then        'フラット'
                        ht = "n"
                    Else                                                                  'ナチュラル
                        ht = "b"
                    End If
                ElseIf (CurChord.Group >= 7) And (CurChord.Group <= 10) And (((PitchNumber + 60 - tonal) Mod 12) = SharpCheckPitch) Then '７
                    'ダブルシャープ ←
                    If ArrayTonality(Area, i1 - 1) > ArrayDefaultTonality(i1 - 1) Then
                        ht = "N"
                        'ダブルフラット ←
                    ElseIf ArrayTonality(Area, i1 - 1) < ArrayDefaultTonality(i1 - 1) Then
                        ht = "n"
                    Else                                                                            'ナチュラル  ←
                        ht = "#"
                    End If
                ElseIf (CurChord.Group = 9) And (((PitchNumber + 60 - tonal) Mod 12) = SeventhPitch) Then  'dim 7
                    If ArrayTonality(Area, i1) < ArrayDefaultTonality(i1) Then            'シャープ' dim7
                        ht = "/"
                    ElseIf ArrayTonality(Area, i1) > ArrayDefaultTonality(i1) Then        'フラット'
                        ht = "n"
                    Else                                                                  'ナチュラル
                        ht = "b"
                    End If
                ElseIf CurChord.Group = 12 Then  'aug
                    If ArrayTonality(Area, i1) < ArrayDefaultTonality(i1) Then 'sharp
                        ht = "/"
                    ElseIf ArrayTonality(Area, i1) > ArrayDefaultTonality(i1) Then 'flat
                        ht = "n"
                    Else
                        ht = "b"
                    End If
                ElseIf Score.IsMinor(Area) Then  '5 minor sharp
                    If ((CurChord.Group = 10) And (((PitchNumber + 60 - tonal) Mod 12) = SeventhPitch)) Then 'dim 7
                        If ArrayTonality(Area, i1) < ArrayDefaultTonality(i1) Then            'シャープ' dim7
                            ht = "/"
                        ElseIf ArrayTonality(Area, i1) > ArrayDefaultTonality(i1) Then        'フラット'
                            ht = "n"
                        Else                                                                  'ナチュラル
                            ht = "b"
                        End If
                    Else
                        If ArrayTonality(Area, i1 - 1) > ArrayDefaultTonality(i1 - 1) Then
                            ht = "N"                                                        ' dbshrp
                        ElseIf ArrayTonality(Area, i1 - 1) < ArrayDefaultTonality(i1 - 1) Then
                            ht = "n"                                                        ' dbflt
                        Else
                            ht = "#"                                                        ' sharp
                        End If
                    End If
                Else
                    If ArrayTonality(Area, i1) < ArrayDefaultTonality(i1) Then
                        ht = "/"
                    ElseIf ArrayTonality(Area, i1) > ArrayDefaultTonality(i1) Then
                        ht = "n"
                    Else
                        ht = "b"
                    End If
                End If

                ' Example: a pitch falling between entries 3 and 4 that takes the last branch,
                ' with the area's entry equal to the default, returns "b3".
                str = ht + CStr(i1 - 1)                                            'ArrayTonality(Area, seq)を返す
                Exit For
            End If
        Next
        Return str
    End Function

    ''' <summary>
    ''' Full redraw of the chord. The first pass draws each candidate unless it clashes with one
    ''' already drawn, and nudges notes a step apart. The second pass places accidentals, shifting
    ''' them left when they crowd each other. The legend comes last.
    ''' </summary>
    Private Sub Build_All() Handles WholeToolStripSplit.Click
        '******************************************************
        '               Main Chord Paint Method
        '1)    ノートを貼付する
        '2)    四分音符の間隔を調整する  Half Tone Gapを利用する
        '******************************************************
        Dim SkipX As Short                            '省略文字分だけ座標をずらす
        Dim bNote As New ChordNote                    'Position HalfCheck用Param
        Dim bu As ChordNote
        Dim str As String
        Dim xx As Integer
        Dim colX As New Microsoft.VisualBasic.Collection   'Locetion X
        Dim colS As New Microsoft.VisualBasic.Collection   'Save Pitch Number

        'パス１ sort処理
        Dim sort As Boolean = False
        ' colViewNote is rebuilt from scratch, so playback afterwards follows only the notes drawn
        ' here.
        colViewNote.Clear()
        ' False also disposes the old legend labels.
        EraseChord(False)                             'Erase Old Chord

        For vn = 1 To colChordNote.Count                   'Chord Noteの貼付
            Dim rs As ChordNote = CType(colChordNote.Item(vn), ChordNote)
            For pp = 1 To colViewNote.Count
                bu = CType(colViewNote.Item(pp), ChordNote)
                ' Only the first candidate at a staff position is drawn. Later ones at the same
                ' position, such as the same pitch offered to another voice, are skipped.
                If rs.Position = bu.Position Then          'Position が同じならば２分音符
                    sort = True
                    Exit For
                End If
            Next pp
            ' A chord-tone candidate (Order above 0) whose position lies from 21 to 38 is also
            ' skipped. Only bass candidates are drawn in that band.
            If rs.Order > 0 Then                              'Is Lyric ?
                If rs.Position > 20 And rs.Position < 39 Then 'Lyric
                    sort = True
                End If
            End If
            ' The flag belongs to the current candidate only and is reset here so the next
            ' candidate starts clear.
            If sort Then                                     'ソートが必要
                sort = False
            Else
                If colViewNote.Count > 0 Then
                    For m = 1 To colViewNote.Count
                        bu = CType(colViewNote.Item(m), ChordNote)
                        ' A note one position above a note that is still at X moves right by
                        ' SlideWidth so the two note heads do not overlap. Example: positions 30,
                        ' 31 and 32 are drawn at X, X + 12 and X, because the note at 31 is no
                        ' longer at X.
                        If rs.Position - bu.Position = 1 Then
                            If bu.LocationX = X Then
                                rs.LocationX += SlideWidth
                            End If
                        End If
                    Next m
                End If

                ' bNote is a structure, so Add stores a boxed copy. Reusing the same variable for
                ' the next note does not change entries already added.
                With bNote                                 'Dummy
                    .LocationX = rs.LocationX
                    .LocationY = rs.LocationY
                    .PitchNumber = rs.PitchNumber
                    .Position = rs.Position
                    .Order = rs.Order
                    colViewNote.Add(bNote)
                End With
                SubLine(Me.picChord, CSng(rs.LocationX), CSng(rs.LocationY))
                Note.Note_Paint("w", rs.LocationX, rs.LocationY, Me.picChord, ChordColor(rs.Order))
                ' Marks the order as used, so LabelColor shows its legend entry.
                aryOrderColor(rs.Order) = 1
            End If
        Next vn

        'パス２　 Position HalfTone
        xx = X
        ' Drawn notes are visited from the highest to the lowest. Accidentals placed so far are
        ' remembered in colS (positions) and colX (x values) to keep nearby signs apart.
        For ViewIndex = colViewNote.Count To 1 Step -1
            Dim rs = CType(colViewNote.Item(ViewIndex), ChordNote)
            str = HalfCheck(rs.PitchNumber)
            If str = "" Then
            Else
                ' Walks back through earlier accidentals and counts, in SkipX, those less than 6
                ' positions above this note. At the first one that is 6 or more away, it stops.
                ' Example: a sign already at position 34 and this note at 30 give SkipX = 1 and xx
                ' = X - 8.
                For dx = colS.Count To 1 Step -1
                    If colS.Item(dx) - rs.Position < 6 Then
                        SkipX += 1
                    Else
                        If SkipX > 0 Then
                            ' colX(dx + 1) holds the x of the accidental just after the distant
                            ' one. If that sign was already pushed left of X, this one goes back
                            ' to X, so crowded signs alternate between two columns.
                            If colX.Item(dx + 1) < X Then
                                xx = X
                            Else
                                xx = X - (SkipX * 8)
                            End If
                            SkipX = 0
                        End If
                        Exit For
                    End If
                Next
                ' This covers the case where every earlier accidental was close, so the loop ended
                ' without meeting a distant one.
                If SkipX > 0 Then
                    xx = X - (SkipX * 8)
                    SkipX = 0
                End If

                ' Signs are drawn 2 pixels further left here than in the per-voice builds.
                cSharpFlat.Draw(str.Substring(0, 1), Brushes.Black, Me.picChord, xx - 2, rs.LocationY)
                colX.Add(xx)
                colS.Add(rs.Position)

                ' xx returns to X so the next accidental starts from the unshifted column.
                xx = X
            End If
        Next ViewIndex

        '===================Color Lavel =======================
        Call LabelColor()
    End Sub

    ''' <summary>
    ''' Redraws the bass voice only (Voice 1). It uses the same slide and accidental spacing as
    ''' Build_All, but draws every candidate of that voice without the clash test and leaves the
    ''' legend and aryOrderColor unchanged. colViewNote then holds bass notes only, so Play plays
    ''' just them.
    ''' </summary>
    Private Sub Build_Base()
        '******************************************************
        '               Main Chord Paint Method
        '1)    ノートを貼付する
        '2)    四分音符の間隔を調整する  Half Tone Gapを利用する
        '******************************************************
        Dim SkipX As Short                            '省略文字分だけ座標をずらす
        Dim bNote As New ChordNote                    'Position HalfCheck用Param
        Dim str As String
        Dim xx As Integer
        Dim colX As New Microsoft.VisualBasic.Collection   'Locetion X
        Dim colS As New Microsoft.VisualBasic.Collection   'Save Pitch Number

        'パス１ sort処理
        colViewNote.Clear()

        For vn = 1 To colChordNote.Count                   'Chord Noteの貼付
            Dim rs = CType(colChordNote.Item(vn), ChordNote)
            ' Only bass candidates are placed. The slide test therefore looks only at other bass
            ' notes.
            If rs.Voice = 1 Then
                If colViewNote.Count > 0 Then
                    For m = 1 To colViewNote.Count
                        bNote = CType(colViewNote.Item(m), ChordNote)
                        If rs.Position - bNote.Position = 1 Then
                            If bNote.LocationX = X Then
                                rs.LocationX += SlideWidth
                            End If
                        End If
                    Next m
                End If
                With bNote    'Dummy
                    .LocationX = rs.LocationX
                    .LocationY = rs.LocationY
                    .PitchNumber = rs.PitchNumber
                    .Position = rs.Position
                    colViewNote.Add(bNote)
                End With
                Call Note.Note_Paint("w", rs.LocationX, rs.LocationY, Me.picChord, ChordColor(rs.Order))
                Call SubLine(Me.picChord, CSng(rs.LocationX), CSng(rs.LocationY))
            End If
        Next vn

        'パス２　 Position HalfTone
        xx = X
        For ViewIndex = colViewNote.Count To 1 Step -1
            Dim rs = CType(colViewNote.Item(ViewIndex), ChordNote)
            str = HalfCheck(rs.PitchNumber)

            ' Notes needing no accidental jump to the end of the loop body, so they are not
            ' recorded in colS or colX.
            If str = "" Then
                GoTo Build_BaseExit
            End If

            For dx = colS.Count To 1 Step -1
                If colS.Item(dx) - rs.Position < 6 Then
                    SkipX += 1
                Else
                    If SkipX > 0 Then
                        If colX.Item(dx + 1) < X Then
                            xx = X
                        Else
                            xx = X - (SkipX * 8)
                        End If
                        SkipX = 0
                    End If
                    Exit For
                End If
            Next
            If SkipX > 0 Then
                xx = X - (SkipX * 8)
                SkipX = 0
            End If

            cSharpFlat.Draw(Mid(str, 1, 1), Brushes.Black, Me.picChord, xx, rs.LocationY)
            colX.Add(xx)
            colS.Add(rs.Position)

            xx = X
Build_BaseExit:
        Next ViewIndex
    End Sub

    ''' <summary>
    ''' Redraws the tenor voice (Voice 2) only, in the same way as Build_Base.
    ''' </summary>
    Private Sub Build_Tenor()
        '******************************************************
        '               Main Chord Paint Method
        '1)    ノートを貼付する
        '2)    四分音符の間隔を調整する  Half Tone Gapを利用する
        '******************************************************
        Dim SkipX As Short                            '省略文字分だけ座標をずらす
        Dim bNote As New ChordNote                    'Position HalfCheck用Param
        Dim str As String
        Dim xx As Integer
        Dim colX As New Microsoft.VisualBasic.Collection   'Locetion X
        Dim colS As New Microsoft.VisualBasic.Collection   'Save Pitch Number

        'パス１ sort処理
        colViewNote.Clear()

        For vn = 1 To colChordNote.Count                   'Chord Noteの貼付
            Dim rs = CType(colChordNote.Item(vn), ChordNote)
            If rs.Voice = 2 Then
                If colViewNote.Count > 0 Then
                    For m = 1 To colViewNote.Count
                        bNote = CType(colViewNote.Item(m), ChordNote)
                        If rs.Position - bNote.Position = 1 Then
                            If bNote.LocationX = X Then
                                rs.LocationX += SlideWidth
                            End If
                        End If
                    Next m
                End If
                With bNote    'Dummy
                    .LocationX = rs.LocationX
                    .LocationY = rs.LocationY
                    .PitchNumber = rs.PitchNumber
                    .Position = rs.Position
                    colViewNote.Add(bNote)
                End With
                Call Note.Note_Paint("w", rs.LocationX, rs.LocationY, Me.picChord, ChordColor(rs.Order))
                Call SubLine(Me.picChord, CSng(rs.LocationX), CSng(rs.LocationY))
            End If
        Next vn

        'パス２　 Position HalfTone
        xx = X
        For ViewIndex = colViewNote.Count To 1 Step -1
            Dim rs = CType(colViewNote.Item(ViewIndex), ChordNote)
            str = HalfCheck(rs.PitchNumber)

            If str = "" Then
                GoTo Build_TenorExit
            End If

            For dx = colS.Count To 1 Step -1
                If colS.Item(dx) - rs.Position < 6 Then
                    SkipX += 1
                Else
                    If SkipX > 0 Then
                        If colX.Item(dx + 1) < X Then
                            xx = X
                        Else
                            xx = X - (SkipX * 8)
                        End If
                        SkipX = 0
                    End If
                    Exit For
                End If
            Next
            If SkipX > 0 Then
                xx = X - (SkipX * 8)
                SkipX = 0
            End If

            cSharpFlat.Draw(Mid(str, 1, 1), Brushes.Black, Me.picChord, xx, rs.LocationY)
            colX.Add(xx)
            colS.Add(rs.Position)

            xx = X
Build_TenorExit:
        Next ViewIndex

    End Sub

    ''' <summary>
    ''' Redraws the alto voice (Voice 3) only, in the same way as Build_Base.
    ''' </summary>
    Private Sub Build_Alto()
        '******************************************************
        '               Main Chord Paint Method
        '1)    ノートを貼付する
        '2)    四分音符の間隔を調整する  Half Tone Gapを利用する
        '******************************************************
        Dim SkipX As Short                            '省略文字分だけ座標をずらす
        Dim bNote As New ChordNote                    'Position HalfCheck用Param
        Dim str As String
        Dim xx As Integer
        Dim colX As New Microsoft.VisualBasic.Collection   'Locetion X
        Dim colS As New Microsoft.VisualBasic.Collection   'Save Pitch Number

        'パス１ sort処理
        colViewNote.Clear()

        For vn = 1 To colChordNote.Count                   'Chord Noteの貼付
            Dim rs = CType(colChordNote.Item(vn), ChordNote)
            If rs.Voice = 3 Then
                If colViewNote.Count > 0 Then
                    For m = 1 To colViewNote.Count
                        bNote = CType(colViewNote.Item(m), ChordNote)
                        If rs.Position - bNote.Position = 1 Then
                            If bNote.LocationX = X Then
                                rs.LocationX += SlideWidth
                            End If
                        End If
                    Next m
                End If
                With bNote    'Dummy
                    .LocationX = rs.LocationX
                    .LocationY = rs.LocationY
                    .PitchNumber = rs.PitchNumber
                    .Position = rs.Position
                    colViewNote.Add(bNote)
                End With
                Call Note.Note_Paint("w", rs.LocationX, rs.LocationY, Me.picChord, ChordColor(rs.Order))
                Call SubLine(Me.picChord, CSng(rs.LocationX), CSng(rs.LocationY))
            End If
        Next vn

        'パス２　 Position HalfTone
        xx = X
        For ViewIndex = colViewNote.Count To 1 Step -1
            Dim rs = CType(colViewNote.Item(ViewIndex), ChordNote)
            str = HalfCheck(rs.PitchNumber)

            If str = "" Then
                GoTo Build_AltoExit
            End If

            For dx = colS.Count To 1 Step -1
                If colS.Item(dx) - rs.Position < 6 Then
                    SkipX += 1
                Else
                    If SkipX > 0 Then
                        If colX.Item(dx + 1) < X Then
                            xx = X
                        Else
                            xx = X - (SkipX * 8)
                        End If
                        SkipX = 0
                    End If
                    Exit For
                End If
            Next
            If SkipX > 0 Then
                xx = X - (SkipX * 8)
                SkipX = 0
            End If

            cSharpFlat.Draw(Mid(str, 1, 1), Brushes.Black, Me.picChord, xx, rs.LocationY)
            colX.Add(xx)
            colS.Add(rs.Position)

            xx = X
Build_AltoExit:
        Next ViewIndex

    End Sub

    ''' <summary>
    ''' Redraws the soprano voice (Voice 4) only, in the same way as Build_Base.
    ''' </summary>
    Private Sub Build_Soprano()
        '******************************************************
        '               Main Chord Paint Method
        '1)    ノートを貼付する
        '2)    四分音符の間隔を調整する  Half Tone Gapを利用する
        '******************************************************
        Dim SkipX As Short                            '省略文字分だけ座標をずらす
        Dim bNote As New ChordNote                    'Position HalfCheck用Param
        Dim str As String
        Dim xx As Integer
        Dim colX As New Microsoft.VisualBasic.Collection   'Locetion X
        Dim colS As New Microsoft.VisualBasic.Collection   'Save Pitch Number

        'パス１ sort処理
        colViewNote.Clear()

        For vn = 1 To colChordNote.Count                   'Chord Noteの貼付
            Dim rs = CType(colChordNote.Item(vn), ChordNote)
            If rs.Voice = 4 Then
                If colViewNote.Count > 0 Then
                    For m = 1 To colViewNote.Count
                        bNote = CType(colViewNote.Item(m), ChordNote)
                        If rs.Position - bNote.Position = 1 Then
                            If bNote.LocationX = X Then
                                rs.LocationX += SlideWidth
                            End If
                        End If
                    Next m
                End If
                With bNote    'Dummy
                    .LocationX = rs.LocationX
                    .LocationY = rs.LocationY
                    .PitchNumber = rs.PitchNumber
                    .Position = rs.Position
                    colViewNote.Add(bNote)
                End With
                Call Note.Note_Paint("w", rs.LocationX, rs.LocationY, Me.picChord, ChordColor(rs.Order))
                Call SubLine(Me.picChord, CSng(rs.LocationX), CSng(rs.LocationY))
            End If
        Next vn

        'パス２　 Position HalfTone
        xx = X
        For ViewIndex = colViewNote.Count To 1 Step -1
            Dim rs = CType(colViewNote.Item(ViewIndex), ChordNote)
            str = HalfCheck(rs.PitchNumber)

            If str = "" Then
                GoTo Build_SopranoExit
            End If

            For dx = colS.Count To 1 Step -1
                If colS.Item(dx) - rs.Position < 6 Then
                    SkipX += 1
                Else
                    If SkipX > 0 Then
                        If colX.Item(dx + 1) < X Then
                            xx = X
                        Else
                            xx = X - (SkipX * 8)
                        End If
                        SkipX = 0
                    End If
                    Exit For
                End If
            Next
            If SkipX > 0 Then
                xx = X - (SkipX * 8)
                SkipX = 0
            End If

            cSharpFlat.Draw(Mid(str, 1, 1), Brushes.Black, Me.picChord, xx, rs.LocationY)
            colX.Add(xx)
            colS.Add(rs.Position)

            xx = X
Build_SopranoExit:
        Next ViewIndex

    End Sub
#End Region
#Region "<< カラー >>"
    ''' <summary>
    ''' Maps a note's Order to its brush. Any order above 8 is drawn yellow.
    ''' </summary>
    Private Function ChordColor(ByVal Order As Short) As Brush
        'この色の順番はする変更しないで下さい
        Dim bshColor As Brush
        Select Case Order
            Case 0
                bshColor = Brushes.Black
            Case 1
                bshColor = Brushes.DarkTurquoise
            Case 2
                bshColor = Brushes.DarkViolet
            Case 3
                bshColor = Brushes.Coral
            Case 4
                bshColor = Brushes.DarkMagenta
            Case 5
                bshColor = Brushes.Green
            Case 6
                bshColor = Brushes.DodgerBlue
            Case 7
                bshColor = Brushes.DeepPink
            Case 8
                bshColor = Brushes.Gray
            Case Else
                bshColor = Brushes.Yellow
        End Select
        Return bshColor
    End Function
    ''' <summary>
    ''' Colour for legend swatches, keyed by LabelColor's slot number. Slot 9 gives DarkViolet, the
    ''' colour ChordColor uses for order 2, and order 2 itself falls through to yellow. LabelColor
    ''' never asks for slot 2.
    ''' </summary>
    Private Function ChordColorC(ByVal Order As Short) As System.Drawing.Color
        '色判定　コードの判定
        Dim bshColor As System.Drawing.Color
        Select Case Order
            Case 0
                bshColor = Color.Black
            Case 1
                bshColor = Color.DarkTurquoise
            Case 9
                bshColor = Color.DarkViolet
            Case 3
                bshColor = Color.Coral
            Case 4
                bshColor = Color.DarkMagenta
            Case 5
                bshColor = Color.Green
            Case 6
                bshColor = Color.DodgerBlue
            Case 7
                bshColor = Color.DeepPink
            Case 8
                bshColor = Color.Gray
            Case Else
                bshColor = Color.Yellow
        End Select
        Return bshColor
    End Function
    ''' <summary>
    ''' Builds the colour legend in pnlChord: one swatch and one caption per order that Build_All
    ''' drew. Columns are packed from the left, so SP counts only the entries actually shown.
    ''' </summary>
    Private Sub LabelColor()
        Dim SP As Short
        Dim z As Integer = 0
        Dim SwatchLabel As System.Windows.Forms.Label
        Dim CaptionLabel As System.Windows.Forms.Label


        Dim LabelHight As Integer
        Dim LabelWidth As Integer

        Do
            ' Slot 2 is never shown in place. Its flag is copied to slot 9, so order 2 appears as
            ' the last legend entry, with caption text StringWord(73).
            If z = 2 Then       '半音　flatレーベル ♯２に含ませる
                aryOrderColor(9) = aryOrderColor(2) 'flat ♯２
            Else
                If aryOrderColor(z) = 1 Then
                    Dim MemoChar As String = ""
                    Select Case z
                        Case 0
                            MemoChar = fMessage.StringWord(71)
                        Case 1
                            MemoChar = fMessage.StringWord(72)
                        Case 9
                            MemoChar = fMessage.StringWord(73)
                        Case 3
                            MemoChar = fMessage.StringWord(74)
                        Case 4
                            MemoChar = fMessage.StringWord(75)
                        Case 5
                            MemoChar = fMessage.StringWord(76)
                        Case 6
                            MemoChar = fMessage.StringWord(77)
                        Case 7
                            MemoChar = fMessage.StringWord(78)
                        Case 8
                            MemoChar = fMessage.StringWord(79)
                    End Select
                    SwatchLabel = New System.Windows.Forms.Label
                    LabelHight = 16
                    LabelWidth = 34
                    With SwatchLabel
                        pnlChord.Controls.Add(SwatchLabel)
                        .AutoSize = False
                        ' Each entry takes a 34-pixel column. The swatch fills the top 16 pixels
                        ' and the caption, in 7-point type, sits under it.
                        .Location = New System.Drawing.Point(SP * LabelWidth, 0)
                        .Size = New System.Drawing.Size(LabelWidth, LabelHight)
                        .BackColor = ChordColorC(CShort(z))
                        .Show()
                    End With

                    CaptionLabel = New System.Windows.Forms.Label
                    With CaptionLabel
                        pnlChord.Controls.Add(CaptionLabel)
                        .AutoSize = False
                        .Location = New System.Drawing.Point(SP * LabelWidth, LabelHight)
                        .Size = New System.Drawing.Size(LabelWidth, LabelHight)
                        .Font = New System.Drawing.Font(.Font.Name, 7)
                        .Text = MemoChar
                        .Show()
                    End With
                    ' SP moves only after a shown entry, so unused orders leave no gap.
                    SP += 1
                    colColorLabel.Add(SwatchLabel)
                    colColorLabel.Add(CaptionLabel)
                End If
            End If
            z += 1
        Loop Until z = 10

    End Sub
#End Region
#Region "<< プレイボタン クリック事前判定 >>"
    ''' <summary>
    ''' Starts playback only when a chord has been built and named. Each 50 ms tick of TimerPlay
    ''' then plays the next note of colViewNote.
    ''' </summary>
    Private Sub ToolStripbtnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripbtnPlay.Click
        If (colChordNote.Count > 0) And (ToolStriplblName.Text <> "") Then
            PlayCount = 1
            TimerPlay.Interval = 50
            TimerPlay.Enabled = True
        End If
    End Sub

#End Region
#Region "<< サブメニュー クリック イベント >>"

    ''' <summary>
    ''' True keeps the legend from the last full build. Then only the chosen voice is redrawn.
    ''' </summary>
    Private Sub SopranoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SopranoToolStripMenuItem1.Click
        EraseChord(True)                             'Erase Old Chord
        Build_Soprano()
    End Sub

    Private Sub AltoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltoToolStripMenuItem1.Click
        EraseChord(True)                             'Erase Old Chord
        Build_Alto()
    End Sub

    Private Sub TenorToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenorToolStripMenuItem1.Click
        EraseChord(True)
        Build_Tenor()
    End Sub

    Private Sub BassToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BassToolStripMenuItem1.Click
        EraseChord(True)                             'Erase Old Chord
        Build_Base()
    End Sub

    ''' <summary>
    ''' The tree fills the height left under the picture, panel and tool strip. Subtracting the
    ''' negative picY adds back the part of picChord hidden above the form.
    ''' </summary>
    Private Sub frmChord_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        tvwChord.Size = New System.Drawing.Size(Me.ClientRectangle.Width - 2, Me.ClientRectangle.Height - picChord.Height - picY - pnlChord.Height - ToolStripChord1.Height)
    End Sub
#End Region
#Region "<< Treeview Control >>"
    '***********************************
    'ツリークリック
    '***********************************
    Private Sub tvwChord_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwChord.NodeMouseClick
        ' The node's Tag holds the chord index. A Tag of 0 or less builds nothing. Building with
        ' area 0 shows the whole range with no exercise filter.
        Dim tvw As TreeView = CType(sender, TreeView)
        tvw.SelectedNode = e.Node
        Dim buf As Integer = CInt(tvw.SelectedNode.Tag)
        If buf > 0 Then ChordBuild(buf, 0)
        ' Focus goes back to the main form after each click.
        fMain.Select()
    End Sub

    Private Sub tvwChord_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwChord.NodeMouseDoubleClick
        fMain.Select()
    End Sub
#End Region
#Region "<< タイマー >>"
    '=============================================================================
    'TimerPlay Tick Event  :  Keyboard Height
    '=============================================================================
    Private Sub TimerPlay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPlay.Tick
        ' Plays one note per tick while PlayCount is positive. Notes not higher than the item
        ' before them in colViewNote are skipped. Because the list rises in pitch, this avoids
        ' sounding the same pitch twice.
        Dim rs, rs0 As ChordNote
        If PlayCount > 0 Then                                               'Play
            rs = CType(colViewNote.Item(PlayCount), ChordNote)
            If PlayCount > 1 Then
                Do
                    rs0 = CType(colViewNote.Item(PlayCount - 1), ChordNote)
                    ' Each item is compared with the one just before it in the list, not with the
                    ' last note played.
                    If (rs.PitchNumber) > (rs0.PitchNumber) Then
                        fControl.PlayOne(rs.PitchNumber, 0)
                        PlayCount += 1S
                        Exit Do
                    Else
                        PlayCount += 1S
                        If PlayCount > colViewNote.Count Then
                            Exit Do
                        Else
                            rs = CType(colViewNote.Item(PlayCount), ChordNote)
                        End If
                    End If
                Loop
            Else
                fControl.PlayOne(rs.PitchNumber, 0)
                PlayCount += 1S
            End If
            ' After the last item, PlayCount drops to 0 and the countdown phase begins.
            If PlayCount > colViewNote.Count Then
                PlayCount = 0
            End If

        Else                                              'True PlayCount = 0
            ' The countdown runs from 0 to -16, which is 16 ticks (about 800 ms at 50 ms). Then
            ' the timer stops, PlayCount returns to 0 and PlayOne is called with 0.
            PlayCount -= 1S
            If PlayCount = -16 Then
                TimerPlay.Enabled = False
                PlayCount = 0
                fControl.PlayOne(0, 0)
            End If
        End If
    End Sub
#End Region
#Region "<< Print Out and File >>"
    ''' <summary>
    ''' Reloads the chord table through cChord.Load for indices 1 to 700 and 1001 to 1500, then
    ''' offers to save every loaded chord as a text table. colChords is cleared first, so it then
    ''' holds only what these loads add.
    ''' </summary>
    Private Sub ToolStripbtnPrintOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripbtnPrintOut.Click

        'Chord Create Start
        colChords.Clear()
        Dim iwk As Integer = 1
        Do
            cChord.Load(iwk)
            iwk += 1
        Loop Until iwk > 700
        iwk = 1001
        Do
            cChord.Load(iwk)
            iwk += 1
        Loop Until iwk > 1500
        'File Save
        SaveFileDialog1.FileName = "Chord.txt"

        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            ' The file is overwritten rather than appended to, and written in the system default
            ' ANSI encoding.
            Dim cSW As New IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.Default)

            cSW.WriteLine("Index    Name      Bass 1  2  3  4  5  6  7  8        Group Invert Tensions Minor ChordName")
            For Each wCH As Chord In colChords
                With cSW
                    .Write(wCH.Index.PadRight(8))
                    .Write(wCH.Name.PadRight(16))
                    'keys for comparison
                    .Write(wCH(0) & " , ")
                    .Write(wCH(1) & " , ")
                    .Write(wCH(2) & " , ")
                    .Write(wCH(3) & " , ")
                    .Write(wCH(4) & " , ")
                    .Write(wCH(5) & " , ")
                    .Write(wCH(6) & " , ")
                    .Write(wCH(7) & " , ")
                    .Write(wCH(8) & "           ")
                    .Write(CStr(wCH.Group) + "  ,  ")
                    .Write(CStr(wCH.Invert) + "  ,  ")
                    .Write(CStr(wCH.Tensions) + "  ,  ")
                    .Write(CStr(wCH.Minor) + "  ,  ")
                    'Chord Name
                    .WriteLine(wCH.ChordName1 + wCH.ChordName2 + "/" + wCH.ChordName3)
                End With
            Next wCH
            cSW.Close()
        End If

        ' The message is shown whether or not the save dialog was confirmed.
        MessageBox.Show("Complete")

    End Sub

#End Region
#Region "<< ダミー >>"
    ''' <summary>
    ''' This empty overload handles the same Click event as the parameterless Build_All, so a click
    ''' runs both.
    ''' </summary>
    Private Sub Build_All(ByVal sender As Object, ByVal e As System.EventArgs) Handles WholeToolStripSplit.Click

    End Sub

#End Region

End Class
#End Region
