' Lays out the score as printable pages and prints them. Score_Initialize runs first, from Load.
' It picks the staff width and page height from the paper kind and orientation, splits the bars
' into systems and pages, and draws the staves, bar lines, glyphs, key and time signatures, page
' number and title into one bitmap per page. It also records each area's note coordinates in
' NPositionX/NPositionY and its page in aryAreaCanvas. Load then draws notes, accidentals, ties
' and chord labels onto the same bitmaps through PrintGrafic. Each note's printed position goes
' into colPNotes, which the tie pass reads. Each bitmap becomes a PictureBox background in
' pnlPrint, and PrintDocument1_PrintPage sends those backgrounds to the printer one per page.
Partial Public Class frmPrintPreview
    ''' <summary>
    ''' One bitmap per page, indexed 0 to PrintPage; PrintGrafic holds the Graphics drawing into the
    ''' bitmap at the same index.
    ''' </summary>
    Private FlagPrint() As Bitmap                       'プリントプレビュー画面用
    Private PrintGrafic() As Graphics

    'ノート配置用

    Private PNotesPositionX(0, 0, 0) As Single          'X座標
    ''' <summary>
    ''' Score_Initialize re-dimensions PNotesPositionX and PNotesPositionY for each page. Their
    ''' first index is the system on that page (from 1), and PNotesPositionX also takes a bar (1 to
    ''' 5) and a slot.
    ''' </summary>
    Private PNotesPositionY() As Single                 'Y座標
    ''' <summary>
    ''' Indexed by bar number, then 1..4 for x1, y1, x2, y2 of the bar line that closes that bar.
    ''' </summary>
    Private PArrayVirticalLine(0, 0) As Single          '小節線座標

    ''' <summary>
    ''' Note anchor coordinates indexed by area number, 1 to Score.AreaCount; areas are numbered in
    ''' order across all bars and slots. NPositionY is the system's top line minus 14.
    ''' </summary>
    Private NPositionX() As Single
    Private NPositionY() As Single

    ''' <summary>
    ''' Bar width for each system on the current page; every bar in a system gets the same width.
    ''' </summary>
    Private PBarWidth() As Single                       '各小節の幅
    ''' <summary>
    ''' Indexed by system over the whole score, not per page; a page's systems are found with iStep
    ''' + k * BarPerSheet.
    ''' </summary>
    Private PBarsForStep() As Short                     '各段を構成する小節数
    Private PScoreBrush As Brush                        'スコア用ブラシ
    Private PStepWidth As Integer                       '１段の幅
    ''' <summary>
    ''' Derived as bar width / (SlotsPerBar + 0.5). Score_Initialize overwrites it for every system,
    ''' so after layout it holds the last system's value.
    ''' </summary>
    Private PNoteWidth As Single                        '１つの音符の幅

    Private PrintPage As Short                          '印刷ページ枚数

    Private Const PLeftMargin As Short = 20             '五線の左マージン
    Private Const PTopMargin As Short = 100             '五線の上マージン
    Private Const PLineInterval As Single = 7           '五線の間隔
    Private Const PClefInterval As Single = 7 * 7       'ト音記号とヘ音記号の間の幅
    Private Const PScoreInterval As Single = 7 * 16     '２つの段の幅
    Private Const PClefWidth As Single = 30             'ト音記号の幅
    Private Const PHalfWidth As Single = 7              ' 2分音符の幅
    Private Const PTimeSigWidth As Single = 10          '拍子の幅

    Private fNote As New Font("mfont3", 36)           '音符印刷用フォント
    Private Const NoteAdjustY As Single = 1             '符尾Y座標の微調整用
    Private Const ScoreY_Adjust As Single = 2           '五線のY座標調整用


    Private Const HalfAdjustX As Short = 8              '音符の半音幅の1/2
    Private Const HalfAdjustY As Short = 1              '符尾の開始位置のY座標微調整用


    '印刷用構造体
    Private Structure PrintNotes
        ''' <summary>
        ''' Area, bar, enabled flag, printed X/Y, system number and voice of one printed note;
        ''' Draw_Tie reads these from colPNotes.
        ''' </summary>
        Dim Area As Integer
        Dim Bar As Integer
        Dim Enabled As Boolean
        Dim LocationX As Single
        Dim LocationY As Single
        Dim Steps As Short
        Dim Voice As Short
    End Structure

    ''' <summary>
    ''' Reused for every note. PrintNotes is a structure, so Collection.Add boxes a copy and
    ''' changing pNotes afterwards does not alter stored items.
    ''' </summary>
    Private pNotes As PrintNotes            'プリント用音符構造体
    Private colPNotes As New Collection     'プリント用音符コレクション

    '印刷する画面、ピクチャボックス用
    Private colPicPrint As New Collection   'ピクチャ用コレクション
    ''' <summary>
    ''' Maps an area number to its 0-based page index. colPicPrint is 1-based, so callers add 1 when
    ''' fetching the PictureBox.
    ''' </summary>
    Dim aryAreaCanvas() As Short            '各段に対応するピクチャインデックス配列

    ''' <summary>
    ''' Prints PrintDocument1 only when the dialog returns OK; the pages themselves come from
    ''' PrintDocument1_PrintPage.
    ''' </summary>
    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        With PrintDialog1
            .Document.DefaultPageSettings.Color = False
            .Document.DocumentName = frmBase.lblTitle.Text
            .Document = PrintDocument1

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintDocument1.Print()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the first system i (1..StepCount) whose limit 100 + 217*i - 56 lies below Y. For
    ''' example, Y = 142 gives 1 (limit 261) and Y = 300 gives 2 (limit 478). Returns 0 when Y is
    ''' past every limit.
    ''' </summary>
    Private Function GetSteps(ByVal Y As Single) As Short
        'Y座標が含まれる段を求める
        Dim Steps As Short
        Dim i As Integer

        For i = 1 To StepCount
            If Y < PTopMargin + 217.0F * i - 56 Then
                Steps = CShort(i)
                Exit For
            End If
        Next
        Return Steps
    End Function

    ''' <summary>
    ''' Returns the horizontal centre of the first entry in collblPos whose Tag equals the area
    ''' number, or 0 when none matches.
    ''' </summary>
    Private Function NotesAreaX(ByVal AreaNumber As Integer) As Single
        Dim AreaX As Single
        Dim lblPos As Object

        For Each lblPos In collblPos
            If lblPos.Tag = AreaNumber Then
                AreaX = lblPos.Left + lblPos.Width / 2
                Exit For
            End If
        Next
        Return AreaX
    End Function

    Private Function NotesAreaY(ByVal Area As Integer, ByVal Position As Integer) As Single
        ' NPositionY plus 56 is the system top plus 42, which keeps GetSteps on the right system
        ' before the staff-position offset is applied.
        Dim StepY As Integer = NPositionY(Area) + 56
        Return PositionY(CShort(Position), GetSteps(StepY))
    End Function

    ''' <summary>
    ''' GetPoint selects a staff edge: 1 treble top, 2 treble bottom, 3 bass top, 4 bass bottom.
    ''' Each system adds 217, so system 2's treble top is 100 + 217 + 2 = 319. The bass lines carry
    ''' one extra unit.
    ''' </summary>
    Private Function GetScoreY(ByVal GetPoint As Short, ByVal StepCount As Short) As Single
        '各五線のY座標を求める
        Dim ScoreY As Single

        Select Case GetPoint
            Case 1
                ScoreY = PTopMargin + (StepCount - 1) * 217.0F + ScoreY_Adjust
            Case 2
                ScoreY = 128 + (StepCount - 1) * 217.0F + ScoreY_Adjust
            Case 3
                ScoreY = 177 + (StepCount - 1) * 217.0F + ScoreY_Adjust + 1
            Case 4
                ScoreY = 205 + (StepCount - 1) * 217.0F + ScoreY_Adjust + 1
        End Select
        Return ScoreY
    End Function

    ''' <summary>
    ''' Each position step is 3.5 units, half a line gap. Below 35, positions count from the bass
    ''' bottom line (position 11); from 35 up, they count from the treble bottom line (position 41).
    ''' Position 19 thus lands 28 above the bass bottom, on the bass top line.
    ''' </summary>
    Private Function PositionY(ByVal Position As Short, ByVal Steps As Integer) As Single
        If Position < 35 Then
            Return GetScoreY(4, CShort(Steps)) - 3.5F * (Position - 11)
        Else
            Return GetScoreY(2, CShort(Steps)) - 3.5F * (Position - 41)
        End If
    End Function

    Private Sub Note_PaintFlag(ByVal NoteName As String, ByVal X As Single, ByVal Y As Single, ByVal PicNum As Short)
        ' The zero-size rectangle makes DrawString anchor the glyph at one point, shifted down by
        ' NoteAdjustY.
        Dim rectF As New Rectangle(X, Y + NoteAdjustY, 0, 0)
        PrintGrafic(PicNum).DrawString(NoteName, fNote, Brushes.Black, rectF, StringFormat)
    End Sub

    ''' <summary>
    ''' Adds the parts not in the note glyph itself, dots and ledger lines. Both are drawn on the
    ''' on-screen PictureBox and on the page bitmap PicNum.
    ''' </summary>
    Private Sub Note_Paste(ByVal Index As Integer, ByVal X As Single, ByVal Y As Single, ByVal Canvas As PictureBox, ByVal PicNum As Short)        'ノートを貼り付けるサブルーチン  --はりつけるのは誰のノート--,オーナーのノート--,音符の座標--

        Dim DotCount As Short
        Dim BColor As Brush

        DotCount = cNote.Dot(Index)
        BColor = Brushes.Black
        ' A dot count of zero or less skips Dot_Paint entirely.
        If DotCount > 0 Then
            Dot_Paint(Index, X, Y, DotCount, Canvas, BColor, PicNum)
        End If

        '加線
        SubLine(X, Y, Canvas, Index, PicNum)

    End Sub
    Private Sub Dot_Paint(ByVal Index As Integer, ByVal X As Single, ByVal Y As Single, ByVal Quantity As Short, ByVal Canvas As PictureBox, ByVal Color As Brush, ByVal PicNum As Short)
        'ドットを打つサブルーチン  

        Dim K As Rectangle                                '座標
        Dim G As Graphics
        Dim i As Integer

        G = Canvas.CreateGraphics

        ' The first dot starts 7 units right of the note anchor.
        X = X + 7

        ' Odd staff positions sit on lines (11 is the bass bottom line), so those dots are raised
        ' 2.5 units.
        Y = Y - 2.5F * (colNotes(Index).nPosition Mod 2)

        For i = 1 To Quantity
            ' The offset accumulates. With HalfAdjustX \ 2 = 4, the dots land at +7, +11 and +19
            ' from the anchor.
            X = X + (HalfAdjustX \ 2) * (i - 1)
            K = New Rectangle(X, Y + NoteAdjustY, 0, 0)
            G.DrawString(".", fNote, Color, K, StringFormat)
            PrintGrafic(PicNum).DrawString(".", fNote, Color, K, StringFormat)
        Next i
        G.Dispose()
    End Sub

    ''' <summary>
    ''' Draws ledger lines for notes outside the staves. The count is half the distance in positions
    ''' from the nearest staff line, using integer division.
    ''' </summary>
    Private Sub SubLine(ByVal X As Single, ByVal Y As Single, ByVal Sender As PictureBox, ByVal Index As Integer, ByVal PicNum As Short)
        'Index番目のノートを使って加線を描く

        Dim lineWidth As Single = 2
        Dim nPosition As Short

        ' This Graphics is for the on-screen PictureBox; it is disposed at the end, while the page
        ' bitmap's Graphics stays open.
        Dim graph As Graphics = Sender.CreateGraphics

        nPosition = CShort(colNotes(Index).nPosition)

        ' The system is found from the note's Y, so the staff edges come from the same system as
        ' the note.
        Dim currentStep As Integer = GetSteps(Y)

        Dim TrebleTopY As Single = GetScoreY(1, CShort(currentStep))
        Dim TrebleBottomY As Single = GetScoreY(2, CShort(currentStep))
        Dim BassTopY As Single = GetScoreY(3, CShort(currentStep))
        Dim BassBottomY As Single = GetScoreY(4, CShort(currentStep))

        ' Each ledger line runs from 9 units left of the note centre to 8 units right.
        Dim topX As Single = X - HalfAdjustX - 1
        Dim endX As Single = X + HalfAdjustX


        Dim i As Short
        Dim y1 As Single

        ' Below the bass staff: position 7 gives (11 - 7) \ 2 = 2 lines, the first at 5 units
        ' below the bass bottom line (7 minus the line width 2), then stepping down 7.
        If nPosition < 11 Then
            y1 = BassBottomY + PLineInterval - lineWidth
            For i = 1 To CShort((11 - nPosition) \ 2)
                graph.DrawLine(Pens.Black, topX, y1, endX, y1)
                PrintGrafic(PicNum).DrawLine(Pens.Black, topX, y1, endX, y1)
                y1 = y1 + PLineInterval
            Next i

        ElseIf nPosition > 49 Then
            ' Above the treble staff, stepping upward from one gap over the top line; position 53
            ' gives 2 lines.
            y1 = TrebleTopY - PLineInterval - lineWidth
            For i = 1 To CShort((nPosition - 49) \ 2)
                graph.DrawLine(Pens.Black, topX, y1, endX, y1)
                PrintGrafic(PicNum).DrawLine(Pens.Black, topX, y1, endX, y1)
                y1 = y1 - PLineInterval
            Next i

        ElseIf nPosition < 41 And nPosition >= 35 Then
            ' Positions 35 to 40 hang below the treble staff. Position 35 gives 3 lines, stepping
            ' down from the treble bottom line.
            y1 = TrebleBottomY + PLineInterval - lineWidth
            For i = 1 To CShort((41 - nPosition) \ 2)
                graph.DrawLine(Pens.Black, topX, y1, endX, y1)
                PrintGrafic(PicNum).DrawLine(Pens.Black, topX, y1, endX, y1)
                y1 = y1 + PLineInterval
            Next i

        ElseIf nPosition > 19 And nPosition <= 28 Then
            ' Positions 20 to 28 rise above the bass staff; position 28 gives (28 - 19) \ 2 = 4
            ' lines. Positions 29 to 34 match no branch, so they get none.
            y1 = BassTopY - PLineInterval - lineWidth
            For i = 1 To CShort((nPosition - 19) \ 2)
                graph.DrawLine(Pens.Black, topX, y1, endX, y1)
                PrintGrafic(PicNum).DrawLine(Pens.Black, topX, y1, endX, y1)
                y1 = y1 - PLineInterval
            Next i
        End If
        graph.Dispose()
    End Sub

    Private Sub frmPrintPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Row per note index (1..colNotes.Count): column 0 holds the printed minus screen X,
        ' column 1 the Y. Accidentals use it to follow their note; notes that are not enabled keep
        ' 0.
        Dim NoteAdjust(colNotes.Count, 1) As Single           '音符の座標の補正

        Cursor.Current = Cursors.WaitCursor

        ' A negative result means an unsupported paper size. The rest of Load needs the arrays and
        ' bitmaps that Score_Initialize builds, so it stops here.
        If Score_Initialize() < 0 Then Exit Sub

        Dim Fonts As Font = New Font("", 7)
        Dim fontKey As Font = New Font("", 9)

        Dim StringKey As String
        Dim rectKey As Rectangle

        Dim iKey As Short

        Dim cNotes As clsNotes
        Dim Canvas As PictureBox
        Dim x1, y1 As Single
        Dim PicNum As Short
        Dim iIndex As Integer
        Dim cSharpFlat As SharpFlat
        Dim cTies As Ties

        ' This pass must come before the tie pass, because Draw_Tie looks up notes in colPNotes by
        ' the same 1-based index used here.
        For iIndex = 1 To colNotes.Count
            cNotes = colNotes(iIndex)
            With cNotes
                ' cNotes(iIndex) serves as the area number, so X comes from that area's slot
                ' position plus the note's Slide offset.
                x1 = NPositionX(cNotes(iIndex)) + cNotes.Slide(iIndex)
                y1 = NotesAreaY(cNotes(iIndex), cNotes.Position(iIndex))

                PicNum = aryAreaCanvas(cNotes(iIndex))
                ' Page indexes are 0-based but Collection items start at 1, hence PicNum + 1.
                Canvas = CType(colPicPrint(PicNum + 1), PictureBox)
                If .Enabled(iIndex) Then
                    '音符の印字
                    Note_PaintFlag(.NotesName(iIndex), x1, y1, PicNum)
                    Note_Paste(iIndex, x1, y1, Canvas, PicNum)
                    NoteAdjust(iIndex, 0) = x1 - .LocationX(iIndex)
                    NoteAdjust(iIndex, 1) = y1 - .LocationY(iIndex)
                End If

                ' Every note is added, enabled or not, so colPNotes index i stays aligned with
                ' colNotes index i.
                pNotes.Area = cNotes(iIndex)

                pNotes.Bar = .Bar(iIndex)
                pNotes.Enabled = .Enabled(iIndex)
                pNotes.LocationX = x1
                pNotes.LocationY = y1
                pNotes.Steps = GetSteps(y1)
                pNotes.Voice = .Voice(iIndex)
                colPNotes.Add(pNotes)
            End With
        Next

        'シャープとフラット
        For iIndex = 1 To colSharpFlat.Count
            ' Accidentals are drawn only on the page bitmap, moved by the same displacement their
            ' linked note received.
            cSharpFlat = CType(colSharpFlat(iIndex), SharpFlat)
            With cSharpFlat
                PicNum = aryAreaCanvas(.Area)
                If .Enabled And .Visible Then
                    Dim linkSlide As Single = NoteAdjust(.LinkNote, 0)
                    Dim linkY As Single = NoteAdjust(.LinkNote, 1)

                    Draw(.Name, Brushes.Black, PicNum, .LocationX + linkSlide, .LocationY + linkY)
                End If
            End With
        Next

        For iIndex = 1 To colTies.Count
            cTies = CType(colTies(iIndex), Ties)
            With cTies
                ' The start and end areas can fall on different pages, so each end gets its own
                ' page index.
                Dim PicNum1 As Short = aryAreaCanvas(.AreaS(iIndex))
                Dim PicNum2 As Short = aryAreaCanvas(.AreaE(iIndex))

                If .Enabled(iIndex) Then
                    ' Index1 and Index2 are indexes into colNotes, and so into colPNotes.
                    Draw_Tie(iIndex, .NoteIndex1(iIndex), .NoteIndex2(iIndex), picPrint, PicNum1, PicNum2)
                End If
            End With
        Next

        Dim rectF1 As Rectangle
        Dim ChordIndex As Integer
        Dim iChord As Integer
        Dim cLabel As ChordLabel

        frmBase.PrgBar.Value = 0
        frmBase.PrgBar.Maximum = colChordLabel.Count
        frmBase.PrgBar.Visible = True

        ' KeyString returns fixed five-character fields; User.LanguageMusical picks which field,
        ' and trailing spaces are trimmed.
        StringKey = fIndicator.KeyString(Score.Tonality(0), Score.IsMinor(0)).Substring(User.LanguageMusical * 5, 5).TrimEnd() & " :"
        ' Y sits 98 units below the first area's adjusted line, level with the chord names, on
        ' page 0.
        rectKey = New Rectangle(50, NPositionY(1) + 56 + 1 * 98, 0, 0)  '98は14*7
        ' iKey tracks the last key named, so a key prefix is added only when an area's key differs
        ' from it.
        iKey = Score.Tonality(0)

        PrintGrafic(0).DrawString(StringKey, fontKey, Brushes.Black, rectKey, StringFormat)

        For iChord = 1 To colChordLabel.Count

            cLabel = CType(colChordLabel(iChord), ChordLabel)
            ChordIndex = cCorrect.CheckChord(0, cLabel.Area)

            ' A label prints only when CheckChord returns a positive chord index and the area
            ' holds at least one note.
            If ChordIndex > 0 And CurrentArea(cLabel.Area, "NoteCount") > 0 Then
                Dim x As Single = NPositionX(cLabel.Area)
                ' y is the system top plus 140 (NPositionY is top - 14), below the bass staff; y2
                ' is 35 above the system top, above the treble staff.
                Dim y As Single = NPositionY(cLabel.Area) + 56 + 7 * 14
                Dim y2 As Single = NPositionY(cLabel.Area) - 3 * 7

                ' CInt(True) is -1 in Visual Basic, so minor subtracts 3: tonality 2 gives 14 in
                ' major and 11 in minor.
                Dim KeyOffset As Short = Score.Tonality(cLabel.Area) * 7 + CInt(Score.IsMinor(cLabel.Area)) * 3
                Dim cChord As Chord = colChords(CStr(ChordIndex))

                With cChord
                    rectF1 = New Rectangle(x, y, 0, 0)
                    Dim ChordNum As Short = StringToNumber(.ChordName1) + 60 + KeyOffset
                    ' Characters 5 to 9 of GetNoteString form the second fixed-width field.
                    ' ChordName2 is appended as the suffix, and a ChordName3 root adds a slash
                    ' part.
                    Dim StringChord As String = GetNoteString(ChordNum, cLabel.Area).Substring(5, 5).TrimEnd() & .ChordName2
                    If .ChordName3 <> "" Then
                        Dim ChordNum2 As Short = StringToNumber(.ChordName3) + 60 + KeyOffset
                        Dim StringChord2 As String = GetNoteString(ChordNum2, cLabel.Area).Substring(5, 5).TrimEnd()
                        StringChord = StringChord & "/" & StringChord2
                    End If
                    Dim chordName As String = .Name
                    If Score.Tonality(cLabel.Area) <> iKey Then
                        chordName = fIndicator.KeyString(Score.Tonality(cLabel.Area), Score.IsMinor(cLabel.Area)).Substring(User.LanguageMusical * 5, 5).TrimEnd() & ":" & chordName
                        iKey = Score.Tonality(cLabel.Area)
                    End If
                    Dim PicNumC As Short = aryAreaCanvas(cLabel.Area)
                    PrintGrafic(PicNumC).DrawString(chordName, Fonts, Brushes.Black, rectF1, StringFormat)

                    Dim rectF1C As Rectangle
                    ' When notes are narrower than 40, even-numbered labels move up 9 so they do
                    ' not run into their neighbours.
                    If PNoteWidth < 40 And iChord Mod 2 = 0 Then
                        rectF1C = New Rectangle(x, y2 - 7.0F - 2, 0, 0)
                    Else
                        rectF1C = New Rectangle(x, y2, 0, 0)
                    End If
                    PrintGrafic(PicNumC).DrawString(StringChord, Fonts, Brushes.Black, rectF1C, StringFormat)
                End With
            End If

            frmBase.PrgBar.Value = iChord
        Next

        ' The button and window captions come from the message table by index.
        With fMessage
            CloseToolStripButton.Text = .StringWord(23)
            CloseToolStripButton.ToolTipText = .StringWord(23)
            PrintToolStripButton.ToolTipText = .StringWord(88)
            Text = fMessage.StringWord(100)
        End With

        frmBase.PrgBar.Visible = False

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Draws a glyph in a 32-point font, centred back by HalfAdjustX. A new font is made and
    ''' disposed on every call.
    ''' </summary>
    Private Sub Draw(ByVal StringName As String, ByVal Color As Brush, ByVal PicNum As Short, ByVal X As Single, ByVal Y As Single)

        Dim fontName As Font = New Font("mfont3", 32)
        Dim rectF As New Rectangle(X - HalfAdjustX, Y + NoteAdjustY, 0, 0)
        PrintGrafic(PicNum).DrawString(StringName, fontName, Color, rectF, StringFormat)
        fontName.Dispose()

    End Sub
    ''' <summary>
    ''' Draws a tie from colPNotes(Index1) to colPNotes(Index2), one arc when both share a system
    ''' and two arcs when the tie crosses systems.
    ''' </summary>
    Private Sub Draw_Tie(ByVal Index As Integer, ByVal Index1 As Integer, ByVal Index2 As Integer, ByVal Canvas As PictureBox, ByVal PicNum1 As Short, ByVal PicNum2 As Short)

        Dim PrintNote1, PrintNote2 As PrintNotes
        PrintNote1 = colPNotes(Index1)
        PrintNote2 = colPNotes(Index2)

        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim PictureDiameter As Single
        Dim PictureStep As Single
        Dim x3 As Single
        Dim y3 As Single

        x1 = PrintNote1.LocationX
        y1 = PrintNote1.LocationY
        x2 = PrintNote2.LocationX
        y2 = PrintNote2.LocationY
        Dim pen As New Pen(Color.Black, 1)

        Dim VoiceFugo As Short

        'タイの描画
        Dim PicWidth As Single      'タイが走る領域の幅

        Dim HalfArcWidth As Single
        Dim Sita As Single

        ' For a non-negative voice, odd voices give +1, so the arcs bulge downward, and even
        ' voices give -1, so they arc above.
        VoiceFugo = CShort((PrintNote1.Voice Mod 2) * 2 - 1)
        PictureDiameter = PClefWidth
        PicWidth = x2 - x1
        ' PictureStep is trimmed from each end of the half-ellipse. For a width of 100 the arc
        ' runs from 10 to 170 degrees.
        PictureStep = 1000 / PicWidth

        x3 = x1
        ' The ellipse box is 30 tall and centred vertically on the first note.
        y3 = y1 - PictureDiameter / 2

        ' Same-system test uses Steps from colPNotes, set by GetSteps on each printed Y.
        If PrintNote1.Steps = PrintNote2.Steps Then     '同じ段の場合
            PrintGrafic(PicNum1).DrawArc(pen, x3, y3, PicWidth, PictureDiameter, PictureStep * VoiceFugo, (180 - (PictureStep * 2)) * VoiceFugo)
        Else        '段をまたぐ場合

            '2段目の弧の幅（格好をつけるため、最初の音符から少しはみ出して表示する）
            PicWidth = (PStepWidth + PLeftMargin) - x1 + (PNoteWidth * 3 / 4)

            ' The first arc runs from the first note to 0.75 note widths past the staff end.
            PictureStep = 1000 / PicWidth
            PrintGrafic(PicNum1).DrawArc(pen, x3, y3, PicWidth, PictureDiameter, PictureStep * VoiceFugo, (180 - (PictureStep * 2)) * VoiceFugo)

            '次の段の描画値の計算
            Dim K As New Rectangle((StepWidth + PLeftMargin) + 1, y1 - PictureDiameter, Canvas.Width - (PStepWidth + PLeftMargin), CInt(PictureDiameter * 2))
            ' A white band is painted on the second note's page from just right of the staff end,
            ' spanning 30 above to 30 below the first note's Y.
            PrintGrafic(PicNum2).FillRectangle(Brushes.White, K)

            Dim DrawStartPos As Single
            ' The second arc reuses the first arc's width, so both halves have the same curvature.
            DrawStartPos = PrintNote1.LocationX

            '2段目の弧の描画
            PicWidth = (PStepWidth + PLeftMargin) - DrawStartPos + (PNoteWidth * 3 / 4)

            PictureStep = 1000 / PicWidth
            HalfArcWidth = PicWidth / 2
            ' The sweep angle comes from the chord of the half-ellipse: acos(middle / half) in
            ' degrees, minus 38. With width 100 and note width 40, half is 50 and middle 20, so
            ' the sweep is about 66.4 - 38 = 28.4 degrees.
            Dim middle As Single = HalfArcWidth - (PNoteWidth * 3 / 4) '2段目で描画する弧の幅を求める計算式
            Sita = CSng(Math.Acos(middle / HalfArcWidth) * 180 / Math.PI - 38)

            ' Shifted left by the full width, so the arc box ends at the second note's X.
            x3 = x2 - PicWidth
            y3 = y2 - PictureDiameter / 2

            PrintGrafic(PicNum2).DrawArc(pen, x3, y3, PicWidth, PictureDiameter, PictureStep * VoiceFugo, Sita * VoiceFugo)
        End If
        pen.Dispose()
    End Sub

    ''' <summary>
    ''' Returns -1 for paper kinds other than A3, A4, A5, B4 and B5, in either orientation.
    ''' Otherwise it returns the last page index, after building all page bitmaps, pictures and
    ''' lookup arrays.
    ''' </summary>
    Private Function Score_Initialize() As Short
        'スコアの初期設定
        Dim BarNum As Short                     '小節線の番号
        Dim AreaNum As Short                    'エリア番号
        Dim maxStep As Short                    '１段の最大小節数
        Dim AShort, ALong, BShort, BLong As Integer
        Dim PageStep() As Short                 '各ページの段数
        Dim iStep, iBar, iLine As Short
        Dim LeftMargin As Short                 '五線の左マージン
        Dim LineX1, LineY As Single             '五線の座標
        Dim MinNoteWidth As Single = 22         '音符の最小幅

        ' Clearing here keeps colPNotes indexes matching colNotes once Load refills it.
        colPNotes.Clear()                       'プリント用コレクションをクリア

        Dim OldCanvas As PictureBox
        ' Old pictures are disposed before colPicPrint is cleared, while they can still be reached
        ' through it.
        For iStep = 1 To colPicPrint.Count
            OldCanvas = CType(colPicPrint(iStep), PictureBox)
            OldCanvas.Dispose()
        Next

        Dim BarPerSheet As Short
        Dim PageHeight As Integer               'ページの高さ
        Dim PsheetWidth As Integer              'シート幅
        Dim SystemCount As Short
        Dim SlotsPerBar As Short
        Dim LineX2, LineY2 As Single
        Dim StartBar As Short
        Dim SystemHeight As Single               '１段の高さ
        Dim x1, X2, y1, Y2 As Single
        Dim BarPerPageP As Short
        Dim BarsPerSystem As Short
        Dim BarWidth As Single
        Dim k As Integer

        colPicPrint.Clear()

        StartBar = PTopMargin
        LeftMargin = PLeftMargin
        SystemHeight = 217

        AShort = 700
        ALong = 1000
        BShort = 850
        BLong = 1230

        ' Widths and heights are in layout units from two base sizes. For example, portrait A4
        ' gives a 700 staff width and 1000 page height, and landscape swaps them.
        If PrintDocument1.PrinterSettings.DefaultPageSettings.Landscape Then
            Select Case PrintDocument1.DefaultPageSettings.PaperSize.Kind
                Case Printing.PaperKind.A3
                    PStepWidth = AShort * 2
                    PageHeight = ALong
                Case Printing.PaperKind.A4
                    PStepWidth = ALong
                    PageHeight = AShort
                Case Printing.PaperKind.A5
                    PStepWidth = AShort
                    PageHeight = CInt(ALong / 2)
                Case Printing.PaperKind.B4
                    PStepWidth = BLong
                    PageHeight = BShort
                Case Printing.PaperKind.B5
                    PStepWidth = BShort
                    PageHeight = CInt(BLong / 2)
                Case Else
                    MessageBox.Show(fMessage.StringWord(322), fMessage.StringWord(88), MessageBoxButtons.OK)
                    Return -1
            End Select
        Else
            Select Case PrintDocument1.DefaultPageSettings.PaperSize.Kind
                Case Printing.PaperKind.A3
                    PStepWidth = ALong
                    PageHeight = AShort * 2
                Case Printing.PaperKind.A4
                    PStepWidth = AShort
                    PageHeight = ALong
                Case Printing.PaperKind.A5
                    PStepWidth = CInt(ALong / 2)
                    PageHeight = AShort
                Case Printing.PaperKind.B4
                    PStepWidth = BShort
                    PageHeight = BLong
                Case Printing.PaperKind.B5
                    PStepWidth = CInt(BLong / 2)
                    PageHeight = BShort
                Case Else
                    MessageBox.Show(fMessage.StringWord(322), fMessage.StringWord(88), MessageBoxButtons.OK)
                    Return -1
            End Select
        End If
        ' Sheet width is the staff width plus a 20-unit margin on each side; A4 portrait gives
        ' 740.
        PsheetWidth = PStepWidth + LeftMargin * 2

        ReDim PArrayVirticalLine(Score.Bars, 4)

        ReDim aryAreaCanvas(Score.AreaCount)

        ' For 4 beats at resolution 2 there are 8 slots. 700 / (8 * 31) is about 2.82, which
        ' CShort rounds to 3 bars per system. The cap keeps it at 4 or fewer.
        SlotsPerBar = Score.TimeSignature_Upper * Score.Resolution
        BarsPerSystem = CShort(PStepWidth / (SlotsPerBar * 31))
        If BarsPerSystem > 4 Then BarsPerSystem = 4

        If Score.Bars > 5 Then
            ' Ten bars at 3 per system give (10 - 1) \ 3 + 1 = 4 systems.
            SystemCount = CShort((Score.Bars - 1) \ BarsPerSystem + 1)
            ReDim PBarsForStep(SystemCount)
            For iStep = 1 To SystemCount
                PBarsForStep(iStep) = BarsPerSystem
            Next

            ' The shortfall is taken one bar at a time from the first systems. Ten bars at 3 give
            ' (3 - 1) mod 3 = 2, so the systems hold 2, 2, 3, 3.
            For iBar = 1 To (BarsPerSystem - Score.Bars Mod BarsPerSystem) Mod BarsPerSystem
                PBarsForStep(iBar) -= 1
            Next

            For iStep = 1 To SystemCount
                If PBarsForStep(iStep) > maxStep Then
                    maxStep = PBarsForStep(iStep)
                End If
            Next
            ' The staff is widened so each slot gets at least 22 units plus 11 per bar. 3 bars of
            ' 8 slots need 528 + 33 = 561, which fits in 700.
            If PStepWidth < (MinNoteWidth * SlotsPerBar * maxStep + ((MinNoteWidth / 2) * maxStep)) Then
                PStepWidth = CInt(MinNoteWidth * SlotsPerBar * maxStep + ((MinNoteWidth / 2) * maxStep))
            End If

        Else
            SystemCount = 1
            ReDim PBarsForStep(SystemCount)
            PBarsForStep(SystemCount) = CShort(Score.Bars)
            If PStepWidth < (MinNoteWidth * SlotsPerBar * Score.Bars + ((MinNoteWidth / 2) * Score.Bars)) Then
                PStepWidth = CInt(MinNoteWidth * SlotsPerBar * Score.Bars + ((MinNoteWidth / 2) * Score.Bars))
            Else
                ' With five bars or fewer, the width is scaled by Bars / BarsPerSystem, so 5 bars at 3
                ' per system widen it by 5/3.
                PStepWidth = CInt(PStepWidth * (Score.Bars / BarsPerSystem))
            End If
        End If

        ' Integer division of page height by system height 217: a 1000 page holds 4 systems.
        BarPerSheet = CShort(PageHeight \ SystemHeight)
        ' This is the last page index, not the page count. With 4 systems a page, four systems
        ' give 0, five give 1 and nine give 2.
        PrintPage = CShort((SystemCount - 1) \ BarPerSheet)

        ReDim PageStep(PrintPage)
        BarPerPageP = SystemCount
        ' Fills full pages and gives the remainder to the last one: 9 systems at 4 per page give
        ' 4, 4, 1.
        For iStep = 0 To PrintPage
            If BarPerPageP > BarPerSheet Then
                PageStep(iStep) = BarPerSheet
            Else
                PageStep(iStep) = BarPerPageP
                Exit For
            End If
            BarPerPageP -= BarPerSheet
        Next
        pnlPrint.Width = PsheetWidth + 20
        ' Pages are stacked vertically with 10 units between them and 10 at the top and bottom.
        pnlPrint.Height = (PageHeight + 10) * (PrintPage + 1) + 10  '五線の上下にスペース
        ReDim FlagPrint(PrintPage)
        ReDim PrintGrafic(PrintPage)
        ReDim NPositionX(Score.AreaCount)
        ReDim NPositionY(Score.AreaCount)
        Width = pnlPrint.Width
        '-------------------------------------------------------------
        For k = 0 To PrintPage
            Dim pCanvasP As New PictureBox()
            With pCanvasP
                Controls.Add(pCanvasP)
                .Parent = pnlPrint
                .Width = PsheetWidth                     'ページの幅
                .Height = PageHeight                     'ページの高さ
                .BackColor = Color.White                 'ページの背景色／白
                ' Page k sits at 10 + k * (PageHeight + 10) inside the panel.
                .Location = New Point(10, 10 + (k * (PageHeight + 10)))   'ページの位置を定義
                .Tag = k
                .Visible = True
                .Show()
            End With
            colPicPrint.Add(pCanvasP)
            '画面に描くイメージ
            FlagPrint(k) = New Bitmap(PsheetWidth, PageHeight)
            ' All drawing for this page goes through PrintGrafic(k). Load later adds notes and
            ' labels through the same Graphics.
            PrintGrafic(k) = Graphics.FromImage(FlagPrint(k))
            PrintGrafic(k).FillRectangle(ScoreBrush, 0, 0, PsheetWidth, PageHeight) '五線を作る背景色

            ' Staff lines start at the top margin, 100, and advance by the fixed gaps, so
            ' GetScoreY can compute the same positions.
            LineY = StartBar
            LineX1 = LeftMargin
            LineY2 = LineY
            LineX2 = LineX1 + PStepWidth

            ' Each system is 5 treble lines (28), a 49 gap, 5 bass lines (28) and a 112 gap. That
            ' makes 217 in all, matching SystemHeight and GetScoreY.
            For iStep = 1 To PageStep(k)
                '五線の描画
                For iBar = 1 To 2
                    For iLine = 1 To 5
                        PrintGrafic(k).DrawLine(Pens.Black, LineX1, LineY, LineX2, LineY2)
                        If iLine = 5 Then
                            Exit For
                        End If
                        LineY += PLineInterval
                        LineY2 = LineY
                    Next iLine
                    If iBar = 2 Then
                        Exit For
                    End If
                    LineY += PClefInterval
                    LineY2 = LineY
                Next iBar
                LineY += PScoreInterval
                LineY2 = LineY
            Next iStep
            x1 = LeftMargin
            X2 = LeftMargin
            y1 = StartBar
            ' Bar lines run from the treble top (100) to the bass bottom: 100 + 217 - 112 = 205.
            Y2 = StartBar + SystemHeight - PScoreInterval

            ReDim PBarWidth(PageStep(k))

            '小節数は段に対して変動する,段数はページに対して変動
            ReDim PNotesPositionX(PageStep(k), 5, SlotsPerBar)
            ' TimeSigWidth leaves 20 extra units for the time signature, which only the first
            ' system of page 0 carries; TimeSigWidth2 covers only the clef glyph and key
            ' signature.
            ReDim PNotesPositionY(PageStep(k))

            '拍子記号の幅
            Dim TimeSigWidth As Single = PClefWidth + (PHalfWidth * Math.Abs(Score.Tonality(1))) + 20
            Dim TimeSigWidth2 As Single = PClefWidth + (PHalfWidth * Math.Abs(Score.Tonality(1)))

            ' Tonality 2 gives TimeSigWidth 30 + 14 + 20 = 64, so on A4 the first system's bars
            ' share 700 - 64 = 636.
            If k = 0 Then
                PBarWidth(1) = (PStepWidth - TimeSigWidth) / PBarsForStep(1)
                For iStep = 2 To PageStep(k)
                    PBarWidth(iStep) = (PStepWidth - TimeSigWidth2) / PBarsForStep(iStep + k * BarPerSheet)
                Next
            Else
                For iStep = 1 To PageStep(k)
                    PBarWidth(iStep) = (PStepWidth - TimeSigWidth2) / PBarsForStep(iStep + k * BarPerSheet)
                Next
            End If

            For iStep = 1 To PageStep(k)   '段ごとに
                ' A bar of 212 with 8 slots gives 212 / 8.5, about 24.9 per note. The extra half
                ' slot pairs with the 0.75-width lead-in at each bar start.
                PNoteWidth = PBarWidth(iStep) / (SlotsPerBar + 0.5)
                PNotesPositionY(iStep) = Y2 + 14

                ' Runs once more than the bar count: iBar 0 draws the opening line, and the last
                ' pass draws the closing line without adding note slots.
                For iBar = 0 To PBarsForStep(iStep + k * BarPerSheet) '小節数繰り返し

                    '======================================小節線を描画する
                    If iBar = 0 Then     '１小節目の場合
                        ' Only the opening bar is shifted right, past the clef, key signature and,
                        ' for page 0's first system, the time signature.
                        If iStep = 1 And k = 0 Then
                            BarWidth = TimeSigWidth
                        Else
                            BarWidth = TimeSigWidth2
                        End If
                    Else
                        BarWidth = 0
                    End If

                    If k = PrintPage And iStep = PageStep(k) And iBar = PBarsForStep(iStep + k * BarPerSheet) Then
                        '最終小節の場合
                        If Score.Bars < 6 Then
                            PrintGrafic(k).DrawLine(Pens.Black, x1, y1, X2, Y2)
                            PrintGrafic(k).DrawLine(Pens.Black, x1 - (4 + 1), y1, X2 - (4 + 1), Y2)
                        Else
                            PrintGrafic(k).DrawLine(New Pen(Color.Black, 4), x1 - 1, y1, X2 - 1, Y2)
                            PrintGrafic(k).DrawLine(Pens.Black, x1 - 7, y1, X2 - 7, Y2)
                        End If

                    Else

                        PrintGrafic(k).DrawLine(Pens.Black, x1, y1, X2, Y2)

                        ' The line just drawn closes bar BarNum, so its endpoints are stored under
                        ' that bar.
                        If iBar > 0 Then
                            PArrayVirticalLine(BarNum, 1) = x1
                            PArrayVirticalLine(BarNum, 2) = y1
                            PArrayVirticalLine(BarNum, 3) = X2
                            PArrayVirticalLine(BarNum, 4) = Y2
                        End If

                        ' Note slots are added for every pass except the closing line. AreaNum
                        ' therefore runs 1..Bars * SlotsPerBar across all pages, and BarNum counts
                        ' bars the same way.
                        If (iBar <> PBarsForStep(iStep + k * BarPerSheet)) Then
                            BarNum += 1
                            For iLine = 1 To SlotsPerBar
                                ' 拍子記号の幅を考慮し音符を配置する
                                AreaNum += 1

                                PNotesPositionX(iStep, (iBar + 1), iLine) = x1 + BarWidth + (PNoteWidth * 3 / 4) + (PNoteWidth * (iLine - 1))
                                NPositionX(AreaNum) = x1 + BarWidth + (PNoteWidth * 3 / 4) + (PNoteWidth * (iLine - 1))
                                NPositionY(AreaNum) = y1 - 2 * 7
                                aryAreaCanvas(AreaNum) = CShort(k)
                            Next iLine
                        End If
                    End If

                    ' BarWidth is non-zero only on the first pass, so the lead-in shifts every
                    ' later bar line of the system.
                    x1 += PBarWidth(iStep) + BarWidth
                    X2 += PBarWidth(iStep) + BarWidth
                Next iBar

                x1 = LeftMargin
                X2 = LeftMargin

                ' Moves to the next system by adding 217 to both ends of the bar line.
                y1 = StartBar + SystemHeight * iStep
                Y2 = StartBar + SystemHeight * (iStep + 1) - PScoreInterval
            Next iStep

            Dim FontTempo As Font = New Font("mfont3", 108)
            Dim LocationX1 As Single = LeftMargin - 2
            Dim LocationY1 As Single
            For iStep = 1 To PageStep(k)
                ' The "{" glyph is placed halfway between the treble top and bass bottom, plus 8.
                ' For the first system, (206 - 102) \ 2 + 102 + 8 = 162.
                LocationY1 = (GetScoreY(4, iStep) - GetScoreY(1, iStep)) \ 2 + GetScoreY(1, iStep) + 2 * 4
                Dim rectF As New Rectangle(LocationX1, LocationY1, 0, 0)
                PrintGrafic(k).DrawString("{", FontTempo, Brushes.Black, rectF, StringFormat)
            Next
            Dim FontBase As Font = New Font("mfont3", 58)
            LocationX1 = LeftMargin + 2 * 7.5F
            For iStep = 1 To PageStep(k)
                ' The "&" glyph is placed 4 above the treble bottom line of each system; the "?"
                ' glyph below goes 7.5 under the bass top line.
                LocationY1 = GetScoreY(2, iStep) - 2 * 2
                Dim rectF1F As New Rectangle(LocationX1, LocationY1, 0, 0)
                PrintGrafic(k).DrawString("&", FontBase, Brushes.Black, rectF1F, StringFormat)
            Next
            Dim FontBase2 As Font = New Font("mfont3", 46)
            LocationX1 = LeftMargin + 2 * 7.5F - 3
            For iStep = 1 To PageStep(k)
                LocationY1 = GetScoreY(3, iStep) + 10.5 - 3
                Dim rectF2F As New Rectangle(LocationX1, LocationY1, 0, 0)
                PrintGrafic(k).DrawString("?", FontBase2, Brushes.Black, rectF2F, StringFormat)
            Next

            Dim FontSharpFlat As Font = New Font("mfont3", 35)
            Dim SharpFlatString As String

            ' The sign of Tonality(1) chooses between "#" and "b", while the count of signs drawn
            ' comes from Tonality(0).
            If Score.Tonality(1) > 0 Then
                SharpFlatString = "#"
            Else
                SharpFlatString = "b"
            End If
            ' Each of the two staves in every system gets the key signature; the bass staff is
            ' offset 7 lower.
            For iStep = 1 To PageStep(k)
                For iBar = 1 To 2
                    For iLine = 1 To Math.Abs(Score.Tonality(0))
                        LocationX1 = LeftMargin + PClefWidth + (PHalfWidth * (iLine - 1))
                        If Score.Tonality(0) > 0 Then
                            ' Sharps move by (4i + 1) mod 7 half-gaps: 5, 2, 6 for the first
                            ' three, so they sit 17.5, 7 and 21 above the base.
                            LocationY1 = GetScoreY(CShort(iBar * 2 - 1), iStep) + (PHalfWidth * (iBar - 1)) + PLineInterval * 2.5 + 3 - 3.5F * ((4 * iLine + 1) Mod 7) - 3
                        Else
                            ' Flats move down by (4i - 1) mod 7 half-gaps: 3, 0, 4 for the first
                            ' three, so 10.5, 0 and 14 below the base.
                            LocationY1 = GetScoreY(CShort(iBar * 2 - 1), iStep) + (PHalfWidth * (iBar - 1)) + PLineInterval * 1 - 1 + 3.5F * ((4 * iLine - 1) Mod 7) - 3
                        End If
                        Dim rectFF As New Rectangle(LocationX1, LocationY1, 0, 0)
                        PrintGrafic(k).DrawString(SharpFlatString, FontSharpFlat, Brushes.Black, rectFF, StringFormat)
                    Next iLine
                Next iBar
            Next iStep

            '拍子記号を印字
            If k = 0 Then
                ' The time signature appears only on page 0, at the first system of both staves,
                ' just right of the key signature.
                Dim fD As New Font("mfont3", 44)
                LocationX1 = LeftMargin + PClefWidth + (PHalfWidth * Math.Abs(Score.Tonality(1))) + 5
                For iBar = 1 To 2
                    For iLine = 1 To 2
                        ' The upper figure sits 9 below the staff top and the lower figure 23
                        ' below.
                        LocationY1 = GetScoreY(CShort(iBar * 2 - 1), 1) + (PHalfWidth * (iLine * 2 - 1)) + 2
                        Dim rectTD As New Rectangle(LocationX1, LocationY1, 0, 0)
                        Dim StringTS As String
                        If iLine = 1 Then
                            StringTS = Score.TimeSignature_Upper
                            ' A two-digit upper figure is drawn as "1" at X - 4, then the
                            ' remainder at X + 8, so 12 prints "1" and "2". X is restored
                            ' afterwards for the bass staff.
                            If CShort(StringTS) >= 10 Then
                                LocationX1 += 2
                                StringTS = "1"
                                rectTD = New Rectangle(LocationX1 - 6, LocationY1, 0, 0)
                                PrintGrafic(k).DrawString(StringTS, fD, Brushes.Black, rectTD, StringFormat)
                                rectTD = New Rectangle(LocationX1 + 6, LocationY1, 0, 0)
                                StringTS = Score.TimeSignature_Upper - 10
                                LocationX1 -= 2
                            End If
                        Else
                            StringTS = Score.TimeSignature_Lower
                        End If
                        PrintGrafic(k).DrawString(StringTS, fD, Brushes.Black, rectTD, StringFormat)
                    Next iLine
                Next iBar
            End If

            Dim rectS As Rectangle    'ページ数の位置
            ' The page number is centred around the sheet width, 50 units above the page bottom,
            ' as "- n -" with n from 1.
            rectS = New Rectangle(PsheetWidth / 2 - 10, PageHeight - 50, 0, 0)

            Dim PrintPageString As String
            Dim FontPageNum As Font

            PrintPageString = "- " & CStr(k + 1) & " -"
            FontPageNum = New Font("", PTimeSigWidth)
            PrintGrafic(k).DrawString(PrintPageString, FontPageNum, Brushes.Black, rectS, StringFormat)

            '１行目のページ上部に印刷
            Dim aFont As New Font("", 12, FontStyle.Bold)
            Dim rectPageTitle As Rectangle
            rectPageTitle = New Rectangle(20, 25, 0, 0)
            Dim strFormat As New StringFormat
            Dim StringTitle As String
            StringTitle = frmBase.lblTitle.Text
            strFormat.Alignment = StringAlignment.Near
            ' Prints the title text up to ".hmn", so the title is expected to contain that text.
            PrintGrafic(k).DrawString(StringTitle.Substring(0, StringTitle.IndexOf(".hmn")), aFont, Brushes.Black, rectPageTitle, strFormat)

            ' The page's PictureBox shows this bitmap, and PrintDocument1_PrintPage prints the
            ' same background image.
            pCanvasP.BackgroundImage = FlagPrint(k)

        Next
        Return PrintPage
    End Function

    ''' <summary>
    ''' Closes the preview and returns focus to fMain.
    ''' </summary>
    Private Sub CloseToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripButton.Click
        Close()
        fMain.Select()
    End Sub

    ''' <summary>
    ''' Sends one page per call and sets HasMorePages until every picture in colPicPrint has gone
    ''' out.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim region As RectangleF
        ' The static counter persists between calls. It is reset to 1 after the last page, so the
        ' next print job starts again at page 1.
        Static index1 As Integer = 1
        Dim canvas As PictureBox
        canvas = CType(colPicPrint(index1), PictureBox)
        Dim image As Image

        ' The image is drawn at the picture's own size, from the top-left of the printable page.
        region = New RectangleF(0, 0, canvas.Width, canvas.Height)
        image = canvas.BackgroundImage

        e.Graphics.DrawImage(image, region)
        index1 += 1

        If index1 <= colPicPrint.Count Then
            e.HasMorePages = True

        Else
            e.HasMorePages = False
            index1 = 1
        End If
    End Sub

    ''' <summary>
    ''' Score_Initialize reads these page settings, and in this file it runs only from Load, so the
    ''' layout follows the settings present when the form loads.
    ''' </summary>
    Private Sub PageSetToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetToolStripButton.Click
        PageSetupDialog1.Document = PrintDocument1
        PageSetupDialog1.ShowDialog()
    End Sub

End Class
