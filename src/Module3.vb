Imports System.IO

' The program's globals: the form and engine instances, the score and user records, the shared
' collections and counters, and the helper functions that the forms and classes call.
Public Module Module3

#Region "Types"
    Public Enum enumLanguage
        English = 0
        Japanese = 1
    End Enum

    ' Field order follows frmIO.ScorePropaty: frmIO reads saved files back through that structure.
    Public Structure ScoreData
        Dim Advice As String
        Dim Answer As Short
        ''' <summary>
        ''' Number of areas (time slots) in the score, numbered from 1; BarsForArea counts
        ''' TimeSignature_Upper * Resolution of them per bar.
        ''' </summary>
        Dim AreaCount As Integer
        Dim Bars As Integer
        Dim ChordAssistant As Short
        Dim Copyright As String
        Dim CorrectionLevel As Short
        Dim ExLevel As Short
        Dim FileName As String
        Dim FilePath As String
        Dim Height As Integer
        Dim ID As String
        Dim Instruments As Short
        Dim IsBase() As Boolean
        Dim IsExercises As Boolean
        ''' <summary>
        ''' Indexed by area like Tonality; ChordTreeView reads entry 0 as the mode of the whole
        ''' score, and Score_Initialize compares neighbouring entries to place key labels.
        ''' </summary>
        Dim IsMinor() As Boolean
        Dim IsSample As Boolean
        Dim MaximumNote As Short
        Dim Parent As String
        ''' <summary>
        ''' Voice ranges as pitch numbers (60 is C4 in KeyPitch's numbering), tested in BadPosition
        ''' against the pitch the staff position has in the area's key.
        ''' </summary>
        Dim RangeSopH As Short
        Dim RangeSopL As Short
        Dim RangeAltH As Short
        Dim RangeAltL As Short
        Dim RangeTnrH As Short
        Dim RangeTnrL As Short
        Dim RangeBasH As Short
        Dim RangeBasL As Short
        ''' <summary>
        ''' Areas per beat: Score_Initialize marks every Resolution-th area as a beat start and
        ''' numbers beats by it, so with Resolution 2 a 4/4 bar holds 8 areas.
        ''' </summary>
        Dim Resolution As Short
        Dim Tempo As Short
        Dim TimeSignature_Upper As Short
        Dim TimeSignature_Lower As Short
        Dim Title As String
        ''' <summary>
        ''' Key signature per area, entry 0 being the opening key: positive counts sharps, negative
        ''' counts flats, as KeyPitch applies them.
        ''' </summary>
        Dim Tonality() As Short
        Dim StepCount As Short
        Dim StepWidth As Integer
        Dim Width As Integer

        Dim Short1 As Short
        Dim Short2 As Short
        Dim IntBoolean1 As Integer
        Dim Int2 As Integer
        Dim Sing1 As Single
        Dim Sing2 As Single
        Dim CommentURL As String
        Dim Text2 As String
        Dim UnLock As Boolean
        Dim Bol2 As Boolean
    End Structure

    ' Saved to UserAppDataPath\User2.cfg.
    Public Structure UserData
        Dim AppVersion() As Short
        Dim ChordAssist As Short
        Dim Copyright As String
        Dim CorrectLevel As Short
        Dim FileNameBefore As String
        Dim FileNumberDefault As Integer
        Dim FileOpened As Boolean
        Dim FixLength As Boolean
        Dim GuidePath As String
        Dim Language As Short
        Dim LanguageDisplay As Short
        ''' <summary>
        ''' Score_Initialize picks the key-label column of fIndicator.KeyString from this value,
        ''' treating 2 as column 0.
        ''' </summary>
        Dim LanguageMusical As Short
        Dim LicenseString As String
        Dim NoHowToDisplay As Boolean
        Dim NoStartUp As Boolean
        Dim OpenFilePath As String
        Dim RangeAltH As Short
        Dim RangeAltL As Short
        Dim RangeBasH As Short
        Dim RangeBasL As Short
        Dim RangeSopH As Short
        Dim RangeSopL As Short
        Dim RangeTnrH As Short
        Dim RangeTnrL As Short
        Dim ReadOnlySave As Boolean
        Dim SaveFilePath As String
        Dim TextID As String
        Dim WorkFolder As String
    End Structure

    Public Structure ScorePlusData
        Dim ChangeKey As Boolean
        Dim NotHarmony As Boolean
        Dim OverInterval As Boolean
    End Structure

    ' One record per chord label in a .hmn file.
    Public Structure ChordLabelPropaty
        Dim Area As Integer
        Dim ChordIndex As Integer
        Dim Enabled As Boolean
        ''' <summary>
        ''' Stored as an Integer; Score_Initialize turns it into the label's Boolean Locked with
        ''' CBool, so any nonzero value locks.
        ''' </summary>
        Dim Locked As Integer
        Dim Steps As Integer
        Dim Tag As Integer
        Dim Text As String
        Dim HalfCadence As Boolean
    End Structure
#End Region

#Region "Forms and engines"
    Public fMessage As New frmMessage
    Public fMain As New frmMain
    Public fChord As New frmChord
    Public fControl As New frmControl
    Public fIO As New frmIO
    Public fIndicator As New frmIndicator
    Public fPrint As New frmPrintPreview
    ''' <summary>
    ''' Comes from the My.Forms default instance rather than a New one, the same instance that the
    ''' bare frmBase references in this module reach.
    ''' </summary>
    Public ReadOnly Property fBase() As frmBase
        Get
            Return My.Forms.frmBase
        End Get
    End Property

    ''' <summary>
    ''' One clsNotes object serves the whole program; every per-note read in this module goes
    ''' through it with the note's index.
    ''' </summary>
    Public cNote As clsNotes = New clsNotes(0)
    Public Note As New Notes2
    Public Tie As New Ties
    Public cSharpFlat As New SharpFlat
    Public cCorrect As New Correct
    Public cChord As New Chord

    Public Score As ScoreData
    Public User As UserData
    Public ScorePlus As ScorePlusData
    Public cLabelPropaty As ChordLabelPropaty
#End Region

#Region "Collections"
    ''' <summary>
    ''' Collection objects are 1-based; the loops below walk colNotes by position 1..Count and read
    ''' each note through cNote.
    ''' </summary>
    Public colNotes As New Collection
    Public colTies As New Collection
    Public colSharpFlat As New Collection
    ''' <summary>
    ''' Chords added by Chord.Load, keyed by CStr of the chord number (minor chords n + 1000);
    ''' GetPosition and ChordTreeView look chords up by that key.
    ''' </summary>
    Public colChords As New Collection
    Public colChordsPlus As New Collection
    ''' <summary>
    ''' Score_Initialize adds one item per area, in area order, to collblPos, colChordLabel,
    ''' colChordBox, colKeyBox and colKeyLabel, so item a of each belongs to area a.
    ''' </summary>
    Public colChordLabel As New Collection
    Public colChordLabelTemp As New Collection
    Public collblPos As New Collection
    Public colCorrect As New Collection
    Public colTNotes As New Collection
    Public colTNotesIndex As New Collection
    Public colBoxItem As New Collection
    Public colChordBox As New Collection
    Public colKeyBox As New Collection
    Public colKeyLabel As New Collection
#End Region

#Region "Variables"
    Public CurNoteIndex As Integer
    Public CurInsertArea As Integer
    Public CurArea As Integer
    Public StartPlayArea As Integer = 1
    Public mClickIndex As Integer
    Public StaticCount As Integer
    Public MaxNotesIndex As Integer
    Public MaxSharpFlatIndex As Integer
    Public MaxTieIndex As Integer
    Public MaxCorrectIndex As Integer
    Public MaxChordLabelIndex As Integer
    Public NotesCount As Integer
    Public MaxPosition As Short = 53
    Public MinPosition As Short = 7
    Public UnDoPosition As Short
    Public UnDoPitchNumber As Short
    Public IsfPanel As Boolean
    Public IsEdit As Boolean
    Public InitialEdit As Boolean
    ''' <summary>
    ''' Pixel width of one area: area centres are NoteWidth apart, NotesArea accepts clicks within
    ''' NoteWidth / 2, and a bar is NoteWidth * (areas + 0.5) wide.
    ''' </summary>
    Public NoteWidth As Single = 30
    Public NoteHeight As Single = 16
    ''' <summary>
    ''' Width in pixels of a score row and the number of rows, both set by Score_Initialize;
    ''' GetSteps never returns a row beyond StepCount.
    ''' </summary>
    Public StepWidth As Integer
    Public StepCount As Short = 1
    Public DocFolderPath As String = ""
    Public Lang As String = "e"
    Public LangFolder() As String = {"/e", ""}
    ''' <summary>
    ''' flagScore is the score's background image and flagGraphics draws into it; Score_Initialize
    ''' replaces both, and SubLine adds ledger lines to it.
    ''' </summary>
    Public flagScore As Bitmap
    Public flagGraphics As Graphics
    Public ScoreBrush As Brush = Brushes.White

    Public htpFol As String = My.Settings.htpFol
    Public ftpFol As String = My.Settings.ftpFol
    Public wID As String = My.Settings.wID
    Public wPassword As String = My.Settings.wPassword
#End Region

#Region "Colours"
    Public ReadOnly nColorCurrent As Brush = Brushes.Red
    Public ReadOnly nColorTemp As Brush = Brushes.Gray
    Public ReadOnly clrCurInsert As Color = Color.DeepSkyBlue
    Public ReadOnly clrlblPos As Color = Color.LightGreen
    Public ReadOnly clrlblPosInit As Color = Color.Gainsboro
    Public ReadOnly clrChordDefault As Color = Color.White
    ''' <summary>
    ''' Chord labels start in clrChordDefault; Score_Initialize gives restored labels one of the
    ''' other two colours.
    ''' </summary>
    Public ReadOnly clrChordDisable As Color = Color.Silver
    Public ReadOnly clrHalfCadence As Color = Color.LightBlue
#End Region

#Region "Arrays"
    ''' <summary>
    ''' ArrayTonality(area, step) and ArrayDefaultTonality(step) hold the pitch of each of the 60
    ''' staff steps, under the area's key and under no signature; BuildTonality fills both.
    ''' </summary>
    Public ArrayTonality(,) As Short
    Public ArrayDefaultTonality(59) As Short
    Public ArrayPitch(,) As Short
    ''' <summary>
    ''' ArrayVirticalLine(bar, 1..4) holds x1, y1, x2, y2 of the barline ending that bar; row 0 is
    ''' the left edge of the first row.
    ''' </summary>
    Public ArrayVirticalLine(,) As Single
#End Region

#Region "Score layout"
    ' Screen layout: line spacing 8 px (4 px per staff position), the two staves of a row 56 px
    ' apart, rows RowHeight apart, the row from x = 20 to StepWidth + 20.
    Private Const TopMargin As Single = 100
    Private Const RowHeight As Single = 248
    Private Const LeftMargin As Single = 20
    ''' <summary>
    ''' Indexed by area from 1: AreaX is the area's centre x and AreaRow the row it sits in; both
    ''' are rebuilt by Score_Initialize.
    ''' </summary>
    Private AreaX() As Single
    Private AreaRow() As Short
    ''' <summary>
    ''' Semitones above C of the letters C, D, E, F, G, A, B, indexed by StepIndex Mod 7.
    ''' </summary>
    Private ReadOnly ScaleSteps() As Short = {0, 2, 4, 5, 7, 9, 11}
    Private ScoreFormat As System.Drawing.StringFormat

    ' Every glyph is drawn centred on the x it is given.
    Public ReadOnly Property StringFormat() As System.Drawing.StringFormat
        Get
            ' Built on first use and then shared, so every DrawString given this format centres
            ' its glyph on the given point.
            If ScoreFormat Is Nothing Then
                ScoreFormat = New System.Drawing.StringFormat
                ScoreFormat.Alignment = StringAlignment.Center
                ScoreFormat.LineAlignment = StringAlignment.Center
            End If
            Return ScoreFormat
        End Get
    End Property

    Public Function GetAreaNumber(ByVal Index As Integer) As Integer
        Return cNote(Index)
    End Function

    Public Function BarsForArea(ByVal Area As Integer) As Integer
        ' Example: 4/4 with Resolution 2 gives 8 areas per bar, so areas 1-8 are bar 1 and area 9
        ' opens bar 2 ((9 - 1) \ 8 + 1).
        Return (Area - 1) \ (Score.TimeSignature_Upper * Score.Resolution) + 1
    End Function

    ' Staff step 0 is C-1; lower-staff position 21 and upper-staff position 39 are both C4 (step 35).
    Private Function StepOf(ByVal Position As Integer) As Integer
        ' Lower-staff positions run below 35 and upper-staff ones from 35; each offset turns a
        ' position into the absolute step that KeyPitch reads.
        If Position < 35 Then
            Return Position + 14
        Else
            Return Position - 4
        End If
    End Function

    ' The pitch of a staff step under a key signature of Tonality sharps (+) or flats (-).
    Private Function KeyPitch(ByVal StepIndex As Integer, ByVal Tonality As Integer) As Short
        ' Letter 0 is C, and the octave comes from StepIndex \ 7, so step 35 gives 12 * 5 + 0 =
        ' 60.
        Dim Letter As Integer = StepIndex Mod 7
        Dim Pitch As Integer = 12 * (StepIndex \ 7) + ScaleSteps(Letter)
        Dim k As Integer
        ' Each pass adds one sign. Sharps fall on letters 3, 0, 4, 1, 5, 2, 6 (F C G D A E B) and
        ' flats on 6, 2, 5, 1, 4, 0, 3 (B E A D G C F); the +56 keeps the flat formula
        ' non-negative. Step 38 (F, 65) with one sharp gives 66.
        For k = 1 To Math.Abs(Tonality)
            If Tonality > 0 And ((k - 1) * 4 + 3) Mod 7 = Letter Then Pitch += 1
            If Tonality < 0 And (6 - (k - 1) * 4 + 56) Mod 7 = Letter Then Pitch -= 1
        Next
        Return CShort(Pitch)
    End Function

    Private Function TonalityOf(ByVal Area As Integer) As Short
        ' No tonality array yet means no signature; an area outside the array falls back to the
        ' opening key in entry 0.
        If Score.Tonality Is Nothing Then Return 0
        If Area < 0 Or Area > UBound(Score.Tonality) Then Area = 0
        Return Score.Tonality(Area)
    End Function

    Public Sub BuildTonality(ByVal FirstArea As Integer, ByVal BuildDefault As Boolean, ByVal LastArea As Integer)
        Dim a As Integer
        Dim i As Integer
        If BuildDefault Then
            For i = 0 To 59
                ArrayDefaultTonality(i) = KeyPitch(i, 0)
            Next
        End If
        ' The array is re-dimensioned only when LastArea does not fit; ReDim without Preserve then
        ' zeroes every row, so after a resize only rows FirstArea..LastArea hold pitches.
        If ArrayTonality Is Nothing OrElse UBound(ArrayTonality, 1) < LastArea Then
            ReDim ArrayTonality(LastArea, 59)
        End If
        For a = FirstArea To LastArea
            For i = 0 To 59
                ArrayTonality(a, i) = KeyPitch(i, TonalityOf(a))
            Next
        Next
    End Sub

    Public Function GetPitchNumber(ByVal Position As Short, ByVal IsDefault As Boolean, ByVal Area As Integer) As Short
        ' Example: position 39 is step 35 (C4, 60); in an area with two sharps C is raised to 61,
        ' while IsDefault True gives 60.
        Return KeyPitch(StepOf(Position), If(IsDefault, 0S, TonalityOf(Area)))
    End Function

    Public Function GetScoreY(ByVal GetPoint As Short, ByVal Steps As Short, Optional ByVal Flag As Boolean = False) As Single
        Dim Base As Single = TopMargin + (Steps - 1) * RowHeight + 1
        ' Base is the upper staff's top line in row Steps. 1 and 2 are the top and bottom lines of
        ' the upper staff (four 8 px spaces), 3 and 4 those of the lower staff 56 px further down;
        ' row 1 gives 101, 133, 189 and 221. Any other GetPoint returns 0.
        Select Case GetPoint
            Case 1
                Return Base
            Case 2
                Return Base + 32
            Case 3
                Return Base + 88
            Case 4
                Return Base + 120
        End Select
    End Function

    Public Function GetSteps(ByVal Y As Single) As Short
        Dim i As Short
        For i = 1 To StepCount
            ' Each row takes y values up to 64 px above the next row's base, so row 1 takes y <
            ' 284; anything lower belongs to the last row.
            If Y < TopMargin + RowHeight * i - 64 Then
                Return i
            End If
        Next
        Return StepCount
    End Function

    Public Function PositionY(ByVal Position As Short, ByVal Steps As Integer) As Single
        ' 4 px per position: lower position 11 sits on the lower staff's bottom line and upper
        ' position 41 on the upper staff's bottom line; in row 1, position 21 gives 221 - 40 =
        ' 181.
        If Position < 35 Then
            Return GetScoreY(4, CShort(Steps)) - 4 * (Position - 11)
        Else
            Return GetScoreY(2, CShort(Steps)) - 4 * (Position - 41)
        End If
    End Function

    Public Function GetPosition(ByVal X As Single, ByVal Y As Single) As Short
        Dim Steps As Short = GetSteps(Y)
        ' Upper-staff position 35 (y 157 in row 1) is the lowest point taken for the upper staff.
        If Y < GetScoreY(2, Steps) + 26 Then
            ' Rounds to the nearest position, the inverse of PositionY: in row 1, y 150 gives 41 +
            ' Round(-4.25) = 37, and y 170 falls below and gives 11 + Round(12.75) = 24.
            Return CShort(41 + Math.Round((GetScoreY(2, Steps) - Y) / 4))
        Else
            Return CShort(11 + Math.Round((GetScoreY(4, Steps) - Y) / 4))
        End If
    End Function

    ' The position at which a pitch is written for a voice, spelt as frmChord.HalfCheck draws it.
    Public Function GetPosition(ByVal PitchNumber As Short, ByVal Voice As Short, ByVal Area As Short, Optional ByVal ChordIndex As Integer = 0) As Short
        Dim i1 As Integer
        Dim StepIndex As Integer = -1
        ' Raise starts as the area's mode: in minor a chromatic pitch is written as the step below
        ' raised, in major as the step above lowered.
        Dim Raise As Boolean = Score.IsMinor IsNot Nothing AndAlso Score.IsMinor(Math.Min(Area, UBound(Score.IsMinor)))
        Dim Tonality As Short = TonalityOf(Area)
        ' Finds the lowest step whose pitch in the area's key reaches PitchNumber; an exact hit is
        ' a scale note, and a higher one means the pitch lies between two steps.
        For i1 = 0 To 59
            If KeyPitch(i1, Tonality) >= PitchNumber Then
                StepIndex = i1
                Exit For
            End If
        Next
        ' Only a pitch between two steps needs the choice, and step 0 has no step below it.
        If StepIndex > 0 AndAlso KeyPitch(StepIndex, Tonality) > PitchNumber Then
            If ChordIndex > 0 AndAlso colChords.Contains(CStr(ChordIndex)) Then
                Dim CurChord As Chord = colChords(CStr(ChordIndex))
                ' Tonal is the tonic's pitch class: 7 semitones per sharp, and because CInt(True)
                ' = -1 a minor key moves 3 down, so one sharp in minor gives 4 (E). pc is the
                ' pitch relative to that tonic.
                Dim Tonal As Integer = Tonality * 7 + CInt(Raise) * 3
                Dim pc As Integer = (PitchNumber + 60 - Tonal) Mod 12
                Dim Third As Integer = CurChord(3)
                If CurChord.Invert = 1 Then Third = CurChord(0)
                ' The chord's tones override the mode: a minor-flagged chord's fifth is lowered,
                ' the third of groups 7-10 is raised, group 9's seventh and any tone of group 12
                ' are lowered, and in minor group 10's seventh is lowered. In C major, pitch 66
                ' under chord 101 (group 7, third 6) becomes raised F instead of lowered G.
                If CurChord.Minor And pc = CurChord(5) Then
                    Raise = False
                ElseIf CurChord.Group >= 7 And CurChord.Group <= 10 And pc = Third Then
                    Raise = True
                ElseIf (CurChord.Group = 9 And pc = CurChord(7)) Or CurChord.Group = 12 Then
                    Raise = False
                ElseIf Raise And CurChord.Group = 10 And pc = CurChord(7) Then
                    Raise = False
                End If
            End If
            If Raise Then StepIndex -= 1
        End If
        If StepIndex < 0 Then StepIndex = 59
        ' Positions invert StepOf: step + 4 on the upper staff (voices 3 and 4) and step - 14 on
        ' the lower one, so step 38 gives 42 or 24. When no step reaches the pitch, the top step
        ' is used.
        If Voice >= 3 Then
            Return CShort(StepIndex + 4)
        Else
            Return CShort(StepIndex - 14)
        End If
    End Function

    Public Function NotesArea(ByVal X As Single, ByVal Y As Single) As Integer
        Dim a As Integer
        Dim Steps As Short = GetSteps(Y)
        If AreaX Is Nothing Then Return 0
        ' Only clicks from 60 px above the upper staff to 50 px below the lower staff of that row
        ' count.
        If Y < GetScoreY(1, Steps) - 60 Or Y > GetScoreY(4, Steps) + 50 Then Return 0
        ' The first area of the row whose centre lies within NoteWidth / 2 (15 px) of X wins; 0
        ' when none is close enough.
        For a = 1 To UBound(AreaX)
            If AreaRow(a) = Steps And Math.Abs(X - AreaX(a)) <= NoteWidth / 2 Then
                Return a
            End If
        Next
        Return 0
    End Function

    Public Function NotesAreaX(ByVal Area As Integer) As Single
        If AreaX Is Nothing OrElse Area < 1 OrElse Area > UBound(AreaX) Then Return 0
        Return AreaX(Area)
    End Function

    Public Function NotesAreaY(ByVal Y As Single) As Single
        Return PositionY(GetPosition(0, Y), GetSteps(Y))
    End Function

    Public Function NotesAreaY(ByVal Area As Integer, ByVal Position As Integer) As Single
        Return PositionY(CShort(Position), AreaRow(Area))
    End Function

    ' Ledger lines of a note: into the score's image, or on the chord panel's screen.
    Private Sub DrawLedger(ByVal g As Graphics, ByVal Position As Short, ByVal X As Single, ByVal Steps As Short)
        Dim i As Integer
        Dim Count As Integer
        Dim y1 As Single
        Dim Dir As Integer
        If Position < 11 Then
            Count = (11 - Position) \ 2 : y1 = GetScoreY(4, Steps) - 1 + 8 : Dir = 8
        ElseIf Position > 49 Then
            Count = (Position - 49) \ 2 : y1 = GetScoreY(1, Steps) - 1 - 8 : Dir = -8
        ElseIf Position >= 35 And Position < 41 Then
            Count = (41 - Position) \ 2 : y1 = GetScoreY(2, Steps) - 1 + 8 : Dir = 8
        ElseIf Position > 19 And Position <= 28 Then
            Count = (Position - 19) \ 2 : y1 = GetScoreY(3, Steps) - 1 - 8 : Dir = -8
        End If
        For i = 1 To Count
            ' Each line runs from 9 px left to 8 px right of X, 1 px above the position's y, level
            ' with the staff lines drawn at GetScoreY - 1.
            g.DrawLine(Pens.Black, X - 9, y1, X + 8, y1)
            y1 += Dir
        Next
    End Sub

    Public Sub SubLine(ByVal Canvas As PictureBox, ByVal Index As Integer)
        ' Draws into the score's image through flagGraphics, at the note's stored x and position,
        ' in the row taken from its y.
        DrawLedger(flagGraphics, cNote.Position(Index), cNote.LocationX(Index), GetSteps(cNote.LocationY(Index)))
    End Sub

    Public Sub SubLine(ByVal Canvas As PictureBox, ByVal X As Single, ByVal Y As Single)
        ' Draws straight on the control's surface, always in row 1, and keeps the lines in no
        ' image.
        Dim g As Graphics = Canvas.CreateGraphics
        DrawLedger(g, GetPosition(X, Y), X, 1)
        g.Dispose()
    End Sub
#End Region

#Region "Note names"
    Private Function NoteName(ByVal StepIndex As Integer, ByVal Accidental As Integer) As String
        ' Returns three 5-character columns: German, English and Japanese. Accidental runs from -2
        ' to 2, and any other value gives the plain letter; step 38 with 1 gives fis and F#.
        Dim Letter As Integer = StepIndex Mod 7
        Dim German As String = "cdefgah".Substring(Letter, 1)
        Dim English As String = "CDEFGAB".Substring(Letter, 1)
        Dim Japanese As String = "ハニホヘトイロ".Substring(Letter, 1)
        Select Case Accidental
            Case 1
                German &= "is" : English &= "#" : Japanese = "嬰" & Japanese
            Case 2
                German &= "isis" : English &= "x" : Japanese = "重嬰" & Japanese
            Case -1
                German = Choose(Letter + 1, "ces", "des", "es", "fes", "ges", "as", "b") : English &= "b" : Japanese = "変" & Japanese
            Case -2
                German = Choose(Letter + 1, "ceses", "deses", "eses", "feses", "geses", "asas", "heses") : English &= "bb" : Japanese = "重変" & Japanese
        End Select
        Return German.PadRight(5) & English.PadRight(5) & Japanese.PadRight(5)
    End Function

    ' The name of a pitch as the key of the area spells it, in the three musical languages.
    Public Function GetNoteString(ByVal PitchNumber As Short, ByVal Area As Integer) As String
        ' The step is the one GetPosition picks for the upper staff, and the accidental is the
        ' pitch's distance from that step's natural pitch; in a C major area 66 lands on G (67),
        ' giving -1 and Gb.
        Dim StepIndex As Integer = StepOf(GetPosition(PitchNumber, 3, CShort(Area)))
        Return NoteName(StepIndex, PitchNumber - KeyPitch(StepIndex, 0))
    End Function

    ' The name of a written note whose line carries a sign UpDown semitones from the key's pitch.
    Public Function GetNoteString(ByVal PitchNumber As Short, ByVal Area As Integer, ByVal UpDown As Short, ByVal SignName As String) As String
        ' The step comes from the key's pitch, PitchNumber - UpDown, and the name from
        ' PitchNumber, so in C major a sign of 1 on F (65) names 66 as F#.
        Dim StepIndex As Integer = StepOf(GetPosition(PitchNumber - UpDown, 3, CShort(Area)))
        Return NoteName(StepIndex, PitchNumber - KeyPitch(StepIndex, 0))
    End Function

    ' Semitones above C of a note name such as "F#" or "Bb".
    Public Function StringToNumber(ByVal NoteName As String) As Short
        ' The first letter is read case-insensitively, and each following # adds a semitone and
        ' each b takes one away, wrapped into 0..11: Bb gives 10, Cb 11, and "" 0.
        Dim Number As Integer
        Dim i As Integer
        If NoteName = "" Then Return 0
        Number = ScaleSteps("CDEFGAB".IndexOf(NoteName.Substring(0, 1).ToUpper))
        For i = 1 To NoteName.Length - 1
            If NoteName.Substring(i, 1) = "#" Then Number += 1
            If NoteName.Substring(i, 1) = "b" Then Number -= 1
        Next
        Return CShort((Number + 12) Mod 12)
    End Function
#End Region

#Region "Areas and positions"
    ' "NoteCount": notes starting in the area; "PitchNoteCount": voices sounding there;
    ' a voice (name or 1 to 4): the note of that voice starting there, 0 if none.
    Public Function CurrentArea(ByVal Area As Integer, ByVal Kind As Object) As Short
        Dim i As Integer
        Dim Count As Short
        Dim Voice As Short
        Select Case CStr(Kind)
            Case "PitchNoteCount"
                For Voice = 1 To 4
                    If cCorrect.GetNotePitch(Area, Voice, False) > 0 Then Count += 1S
                Next
                Return Count
            Case "NoteCount"
                For i = 1 To colNotes.Count
                    If cNote.Enabled(i) And cNote(i) = Area Then Count += 1S
                Next
                Return Count
            Case "Bass", "1"
                Voice = 1
            Case "Tenor", "2"
                Voice = 2
            Case "Alto", "3"
                Voice = 3
            Case "Soprano", "4"
                Voice = 4
        End Select
        ' Returns the NoteIndex of the first enabled note of that voice in the area, not its
        ' position in colNotes.
        For i = 1 To colNotes.Count
            If cNote.Enabled(i) And cNote(i) = Area And cNote.Voice(i) = Voice Then
                Return CShort(cNote.NoteIndex(i))
            End If
        Next
        Return 0
    End Function

    ' The pitch of the voice's note starting in the area.
    Private Function VoicePitch(ByVal Area As Integer, ByVal Voice As Short) As Short
        Dim i As Integer
        For i = 1 To colNotes.Count
            If cNote.Enabled(i) And cNote(i) = Area And cNote.Voice(i) = Voice Then
                ' The first match wins, and 0 means no note, so BadPosition treats a partner pitch
                ' of 0 as absent.
                Return cNote.PitchNumber(i)
            End If
        Next
        Return 0
    End Function

    ' 0 when the note may stand there; 1 wrong staff for the voice, 2 outside the voice's range,
    ' 3 outside MinPosition..MaxPosition, 4 crossing the other voice of the staff.
    Public Function BadPosition(ByVal Position As Short, ByVal Area As Integer, ByVal Voice As Short) As Short
        Dim Pitch As Short
        Dim Other As Short
        ' The checks run in this order and the first one that fails gives the code; a Voice of 0
        ' or less gets only the position check.
        If Position < MinPosition Or Position > MaxPosition Then Return 3
        If Voice <= 0 Then Return 0
        ' Voices 1 and 2 belong below position 35 (lower staff), voices 3 and 4 from 35 up.
        If (Voice <= 2) <> (Position < 35) Then Return 1
        ' The range test uses the pitch in the area's key, not the raw position.
        Pitch = GetPitchNumber(Position, False, Area)
        Select Case Voice
            Case 1
                If Pitch < Score.RangeBasL Or Pitch > Score.RangeBasH Then Return 2
            Case 2
                If Pitch < Score.RangeTnrL Or Pitch > Score.RangeTnrH Then Return 2
            Case 3
                If Pitch < Score.RangeAltL Or Pitch > Score.RangeAltH Then Return 2
            Case 4
                If Pitch < Score.RangeSopL Or Pitch > Score.RangeSopH Then Return 2
        End Select
        ' The partner is the other voice of the same staff: 1 with 2, 3 with 4.
        Other = VoicePitch(Area, CShort(Voice - 1 + 2 * (Voice Mod 2)))
        ' The odd voice (bass, alto) may not rise above its partner and the even one may not sink
        ' below it, so an alto at 72 against a soprano at 70 returns 4.
        If Other > 0 And ((Voice Mod 2 = 1 And Pitch > Other) Or (Voice Mod 2 = 0 And Pitch < Other)) Then Return 4
        Return 0
    End Function

    ' True when a note at Position would cross the notes of the other staff in the area.
    Public Function BadPositionUD(ByVal Position As Short, ByVal Area As Integer, ByVal Voice As Short) As Boolean
        Dim i As Integer
        ' Compares pitches in the area's key across staves: a lower-staff note may not lie above
        ' any upper-staff note of the area, nor an upper-staff one below any lower-staff note.
        Dim Pitch As Short = GetPitchNumber(Position, False, Area)
        For i = 1 To colNotes.Count
            If cNote.Enabled(i) And cNote(i) = Area Then
                If Position < 35 And cNote.Position(i) >= 35 And cNote.PitchNumber(i) < Pitch Then Return True
                If Position >= 35 And cNote.Position(i) < 35 And cNote.PitchNumber(i) > Pitch Then Return True
            End If
        Next
        Return False
    End Function

    Public Sub RangeError(ByVal Code As Short)
        ' Shows StringWord(200 + Code) on frmBase's status label, so code 2 shows word 202.
        frmBase.lblMessage.Text = fMessage.StringWord(200 + Code)
        Beep()
    End Sub

    ' The next note of the same voice and pitch that note Index can be tied to: Mode 0 within its
    ' bar, Mode 1 at the start of the following bar. 0 when there is none.
    Public Function Combine_Note(ByVal Index As Integer, ByVal Mode As Short) As Integer
        Dim i As Integer
        Dim Found As Integer
        Dim Area As Integer = cNote(Index)
        Dim Bar As Integer = cNote.Bar(Index)
        For i = 1 To colNotes.Count
            ' Candidates are enabled notes of the same voice and pitch, other than this one, in a
            ' later area, with no tie already ending on them, in bar Bar + Mode; the earliest area
            ' is kept.
            If cNote.Enabled(i) And i <> Index And cNote.Voice(i) = cNote.Voice(Index) And cNote(i) > Area _
               And cNote.PitchNumber(i) = cNote.PitchNumber(Index) And cNote.TieIndexPre(i) = 0 _
               And cNote.Bar(i) = Bar + Mode Then
                If Found = 0 OrElse cNote(i) < cNote(Found) Then Found = i
            End If
        Next
        If Found > 0 And Mode = 1 Then
            ' Mode 1 also needs the note to start on the bar's first area: with 8 areas per bar
            ' that is area 9, 17 and so on, where (area - 1) Mod 8 = 0.
            If (cNote(Found) - 1) Mod (Score.TimeSignature_Upper * Score.Resolution) <> 0 Then Found = 0
        End If
        Return Found
    End Function
#End Region

#Region "Score"
    Public Sub SetEdit(ByVal Value As Boolean)
        Dim Title As String = frmBase.lblTitle.Text
        ' While InitialEdit is set, marking the score edited is ignored, though clearing the mark
        ' still works.
        If InitialEdit And Value Then Exit Sub
        IsEdit = Value
        ' The title ends in * exactly while the score is marked edited, and TrimEnd removes every
        ' trailing *.
        If Value And Not Title.EndsWith("*") Then
            frmBase.lblTitle.Text = Title & "*"
        ElseIf Not Value And Title.EndsWith("*") Then
            frmBase.lblTitle.Text = Title.TrimEnd("*"c)
        End If
    End Sub

    ' True lets the caller go on: nothing unsaved, saved, or discarded; False cancels.
    Public Function SaveCheck() As Boolean
        ' No prompt when nothing is edited, the score has no bars, no licence is active, or the
        ' score has that one ID.
        If Not IsEdit Or Score.Bars = 0 Or Not IsLicense Or Score.ID = "LAYLA" Then Return True
        Select Case MessageBox.Show(fMessage.StringWord(331), My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                fIO.Replace_Files()
                ' Saving counts only if it cleared IsEdit; while the flag stays set, the caller is
                ' told to stop.
                Return Not IsEdit
            Case DialogResult.No
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub WebSiteOpen(ByVal Url As String)
        Try
            Dim Browser As New Process
            Browser.StartInfo.FileName = Url
            Browser.Start()
        Catch ex As Exception
            MessageBox.Show(ex.Message, fMessage.StringWord(301), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Clefs and the key signature at the head of a row; the key's signs stand on these positions.
    Private Sub DrawStaffHead(ByVal g As Graphics, ByVal Row As Short, ByVal Tonality As Short)
        ' Lower-staff positions of the signs in the order KeyPitch adds them; the upper staff uses
        ' the same positions + 32.
        Dim SharpPositions() As Short = {17, 14, 18, 15, 12, 16, 13}
        Dim FlatPositions() As Short = {13, 16, 12, 15, 11, 14, 10}
        Dim Music As New Font("mfont3", 20)
        Dim k As Integer
        Dim Position As Short
        g.DrawString("&", Music, Brushes.Black, New RectangleF(LeftMargin + 15, GetScoreY(2, Row) - 12, 0, 0), StringFormat)
        g.DrawString("?", Music, Brushes.Black, New RectangleF(LeftMargin + 15, GetScoreY(3, Row) + 10, 0, 0), StringFormat)
        ' At most 7 signs, each 7 px right of the last from x = 56; Score_Initialize's Header
        ' reserves 7 px per sign.
        For k = 0 To Math.Min(Math.Abs(Tonality), 7) - 1
            If Tonality > 0 Then Position = SharpPositions(k) Else Position = FlatPositions(k)
            g.DrawString(IIf(Tonality > 0, "#", "b"), Music, Brushes.Black, New RectangleF(LeftMargin + 36 + 7 * k, PositionY(CShort(Position + 32), Row), 0, 0), StringFormat)
            g.DrawString(IIf(Tonality > 0, "#", "b"), Music, Brushes.Black, New RectangleF(LeftMargin + 36 + 7 * k, PositionY(Position, Row), 0, 0), StringFormat)
        Next
    End Sub

    Private Sub DrawStaffLines(ByVal g As Graphics, ByVal Row As Short, ByVal X1 As Single, ByVal X2 As Single)
        Dim i As Integer
        For i = 0 To 4
            g.DrawLine(Pens.Black, X1, GetScoreY(1, Row) - 1 + 8 * i, X2, GetScoreY(1, Row) - 1 + 8 * i)
            g.DrawLine(Pens.Black, X1, GetScoreY(3, Row) - 1 + 8 * i, X2, GetScoreY(3, Row) - 1 + 8 * i)
        Next
    End Sub

    ' Builds the empty score on picScore (or the one-bar staff of the chord panel): the staves,
    ' barlines and slot layout, the per-area labels and boxes, and resets the note collections.
    ' With IsNew False the chord labels are restored from colChordLabelTemp.
    Public Sub Score_Initialize(ByVal Canvas As PictureBox, ByVal IsNew As Boolean)
        ' At least one area per bar, so the widths below stay positive; 4/4 with Resolution 2
        ' gives 8.
        Dim AreasPerBar As Integer = Math.Max(Score.TimeSignature_Upper * Score.Resolution, 1)
        ' Room for the clefs and the opening signature: 80 px plus 7 per sign, e.g. 101 with three
        ' sharps.
        Dim Header As Single = 60 + 7 * Math.Abs(TonalityOf(0)) + 20
        ' Half an area of spare width per bar: 8 areas give 30 * 8.5 = 255 px.
        Dim BarWidth As Single = NoteWidth * (AreasPerBar + 0.5F)
        Dim BarsPerRow As Integer
        Dim a, Bar, Row, i As Integer
        Dim X, Y1, Y2 As Single
        Dim g As Graphics
        Dim Ctrl As Control

        ' Key tables for areas 0..AreaCount and the no-signature table are built before anything
        ' is placed.
        BuildTonality(0, True, Score.AreaCount)
        ' The chord panel gets one row of staff and signature on its own bitmap, in the key of
        ' area 1, plus a rebuilt chord tree; the score's notes and controls stay as they are.
        If Canvas IsNot fMain.picScore Then
            Dim ChordImage As New Bitmap(Canvas.Width, Canvas.Height)
            g = Graphics.FromImage(ChordImage)
            g.Clear(Color.LightYellow)
            DrawStaffLines(g, 1, 0, Canvas.Width)
            DrawStaffHead(g, 1, TonalityOf(1))
            g.Dispose()
            Canvas.BackgroundImage = ChordImage
            ChordTreeView()
            Exit Sub
        End If

        ' Everything the old score held goes: notes, signs, ties, correction data and counters,
        ' then every per-area control is disposed and its collection emptied.
        colNotes.Clear()
        colSharpFlat.Clear()
        colTies.Clear()
        colCorrect.Clear()
        colTNotes.Clear()
        colTNotesIndex.Clear()
        MaxNotesIndex = 0
        MaxSharpFlatIndex = 0
        MaxTieIndex = 0
        CurNoteIndex = 0
        mClickIndex = 0
        CurInsertArea = 0
        fMain.CurPosIndex = 0
        StartPlayArea = 1
        For Each Col As Collection In New Collection() {collblPos, colChordLabel, colChordBox, colKeyBox, colKeyLabel}
            For Each Ctrl In Col
                Ctrl.Dispose()
            Next
            Col.Clear()
        Next
        MaxChordLabelIndex = 0

        ' As many whole bars per row as the window allows.
        StepWidth = Math.Max(Canvas.Parent.ClientSize.Width - 2 * LeftMargin, 200)
        BarsPerRow = Math.Max(CInt(Int((StepWidth - Header) / BarWidth)), 1)
        ' With bars, each row shrinks to hold exactly BarsPerRow bars and rows are counted up: 10
        ' bars at 3 per row give StepWidth 845 and StepCount 4.
        If Score.Bars > 0 Then
            BarsPerRow = Math.Min(BarsPerRow, Score.Bars)
            StepWidth = CInt(Header + BarsPerRow * BarWidth)
            StepCount = CShort((Score.Bars - 1) \ BarsPerRow + 1)
        Else
            StepCount = 1
        End If
        ' The canvas is never narrower than its container's client area, and it is tall enough for
        ' the last row's lower staff plus 70 px.
        Canvas.Width = Math.Max(StepWidth + 2 * LeftMargin, Canvas.Parent.ClientSize.Width)
        Canvas.Height = CInt(Math.Max(GetScoreY(4, StepCount) + 70, Canvas.Parent.ClientSize.Height - 50))

        ' The previous drawing surface is released before a bitmap of the canvas size becomes the
        ' new score image.
        If flagGraphics IsNot Nothing Then flagGraphics.Dispose()
        flagScore = New Bitmap(Canvas.Width, Canvas.Height)
        flagGraphics = Graphics.FromImage(flagScore)
        ScoreBrush = Brushes.White
        flagGraphics.FillRectangle(ScoreBrush, 0, 0, Canvas.Width, Canvas.Height)

        ' Barline data covers bars 0..Bars, and the area arrays 0..AreaCount, with slot 0 never
        ' filled.
        ReDim ArrayVirticalLine(Score.Bars, 4)
        ReDim AreaX(Score.AreaCount)
        ReDim AreaRow(Score.AreaCount)
        For Row = 1 To StepCount
            Y1 = GetScoreY(1, CShort(Row)) - 1
            Y2 = GetScoreY(4, CShort(Row)) - 1
            DrawStaffLines(flagGraphics, CShort(Row), LeftMargin, StepWidth + LeftMargin)
            flagGraphics.DrawLine(Pens.Black, LeftMargin, Y1, LeftMargin, Y2)
            flagGraphics.DrawString("{", New Font("mfont3", 60), Brushes.Black, New RectangleF(LeftMargin - 8, (Y1 + Y2) / 2, 0, 0), StringFormat)
            DrawStaffHead(flagGraphics, CShort(Row), TonalityOf(0))
        Next
        ' The time signature appears once, in row 1, on both staves (GetPoint 1 and 3), the upper
        ' number 7 px and the lower 23 px below the top line.
        If Score.Bars > 0 Then
            Dim TimeFont As New Font("mfont3", 14, FontStyle.Bold)
            For i = 1 To 3 Step 2
                X = LeftMargin + Header - 14
                flagGraphics.DrawString(CStr(Score.TimeSignature_Upper), TimeFont, Brushes.Black, New RectangleF(X, GetScoreY(CShort(i), 1) + 7, 0, 0), StringFormat)
                flagGraphics.DrawString(CStr(Score.TimeSignature_Lower), TimeFont, Brushes.Black, New RectangleF(X, GetScoreY(CShort(i), 1) + 23, 0, 0), StringFormat)
            Next
        End If
        ' Entry 0 is the left edge of row 1, from the upper staff's top line to the lower staff's
        ' bottom line.
        ArrayVirticalLine(0, 1) = LeftMargin : ArrayVirticalLine(0, 2) = GetScoreY(1, 1) - 1
        ArrayVirticalLine(0, 3) = LeftMargin : ArrayVirticalLine(0, 4) = GetScoreY(4, 1) - 1
        For Bar = 1 To Score.Bars
            Row = (Bar - 1) \ BarsPerRow + 1
            X = LeftMargin + Header + ((Bar - 1) Mod BarsPerRow + 1) * BarWidth
            Y1 = GetScoreY(1, CShort(Row)) - 1
            Y2 = GetScoreY(4, CShort(Row)) - 1
            flagGraphics.DrawLine(Pens.Black, X, Y1, X, Y2)
            If Bar = Score.Bars Then
                flagGraphics.DrawLine(New Pen(Color.Black, 3), X + 3, Y1, X + 3, Y2)
            End If
            ArrayVirticalLine(Bar, 1) = X : ArrayVirticalLine(Bar, 2) = Y1
            ArrayVirticalLine(Bar, 3) = X : ArrayVirticalLine(Bar, 4) = Y2
        Next

        Dim DisplayIndex As Short = User.LanguageMusical
        If DisplayIndex = 2 Then DisplayIndex = 0
        For a = 1 To Score.AreaCount
            Bar = (a - 1) \ AreasPerBar + 1
            Row = (Bar - 1) \ BarsPerRow + 1
            ' The area centre is the bar start plus 3/4 of an area plus one NoteWidth per earlier
            ' area of the bar: area 10 at 3 bars per row and Header 80 gives 20 + 80 + 255 + 22.5
            ' + 30 = 407.5.
            X = LeftMargin + Header + ((Bar - 1) Mod BarsPerRow) * BarWidth + NoteWidth * 3 / 4 + NoteWidth * ((a - 1) Mod AreasPerBar)
            AreaX(a) = X
            AreaRow(a) = CShort(Row)

            Dim lblPos As New Label
            With lblPos
                .Tag = a
                .BackColor = clrlblPosInit
                .Width = 8
                ' The first area of each beat gets an 8 px mark and the others 6 px; with
                ' Resolution 2 these are areas 1, 3, 5 and so on.
                If (a + Score.Resolution - 1) Mod Score.Resolution = 0 Then .Height = 8 Else .Height = 6
                .Location = New Point(CInt(X - 4), CInt(GetScoreY(1, CShort(Row)) - 44))
                .ContextMenuStrip = fMain.PlayContextMenuStrip
            End With
            AddHandler lblPos.MouseDown, AddressOf fMain.lblPos_Click
            Canvas.Controls.Add(lblPos)
            collblPos.Add(lblPos)

            ' The label gets area, bar, beat ((a - 1) Mod AreasPerBar) \ Resolution + 1, row, left
            ' edge and width; area 10 with 8 areas per bar and Resolution 2 is beat 1 of bar 2.
            Dim cLabel As New ChordLabel(a, Bar, ((a - 1) Mod AreasPerBar) \ Score.Resolution + 1, Row, X - NoteWidth / 2, NoteWidth)
            With cLabel
                .AutoSize = False
                .TextAlign = ContentAlignment.MiddleCenter
                .Font = New Font(fMain.Font.Name, 8)
                .Bounds = New Rectangle(CInt(.DefaultLeft), CInt(GetScoreY(4, CShort(Row)) + 24), CInt(.DefaultWidth), 16)
                .BackColor = clrChordDefault
                .Tag = 0
                .ContextMenuStrip = fMain.BreakContextMenuStrip
                ' Restores the saved label of the same area; the half-cadence colour is set last,
                ' so it wins over the disabled one.
                If Not IsNew AndAlso colChordLabelTemp.Contains(CStr(a)) Then
                    Dim Saved As ChordLabelPropaty = colChordLabelTemp(CStr(a))
                    .Text = Saved.Text
                    .ChordIndex = Saved.ChordIndex
                    .Tag = Saved.Tag
                    .Locked = CBool(Saved.Locked)
                    .EnabledChordBox = Saved.Enabled
                    .HalfCadence = Saved.HalfCadence
                    If Not .EnabledChordBox Then .BackColor = clrChordDisable
                    If .HalfCadence Then .BackColor = clrHalfCadence
                End If
            End With
            AddHandler cLabel.MouseClick, AddressOf fMain.ChordLabel_Click
            AddHandler cLabel.MouseEnter, AddressOf fMain.ChordLabel_MouseEnter
            AddHandler cLabel.MouseLeave, AddressOf fMain.ChordLabel_MouseLeave
            Canvas.Controls.Add(cLabel)
            colChordLabel.Add(cLabel)

            ' A hidden chooser over the label, 80 px wide and centred on the area; its Index is
            ' the label's.
            Dim cBox As New ChordBox
            With cBox
                .Area = a
                .Index = cLabel.Index
                .DropDownStyle = ComboBoxStyle.DropDownList
                .Bounds = New Rectangle(CInt(X - 40), cLabel.Top, 80, 16)
                .Visible = False
            End With
            AddHandler cBox.DropDownClosed, AddressOf fMain.ChordBox_DropDownClosed
            AddHandler cBox.MouseLeave, AddressOf fMain.ChordBox_MouseLeave
            Canvas.Controls.Add(cBox)
            colChordBox.Add(cBox)

            Dim KeyBox As New ComboBox
            With KeyBox
                .Tag = a
                .DropDownStyle = ComboBoxStyle.DropDownList
                .Bounds = cBox.Bounds
                .Visible = False
            End With
            AddHandler KeyBox.DropDownClosed, AddressOf fMain.KeyBox_DropDownClosed
            AddHandler KeyBox.MouseLeave, AddressOf fMain.KeyBox_MouseLeave
            Canvas.Controls.Add(KeyBox)
            colKeyBox.Add(KeyBox)

            ' A key change shows the new key under the chord label.
            Dim KeyLabel As New Label
            With KeyLabel
                .AutoSize = True
                .Location = New Point(CInt(X - NoteWidth / 2), cLabel.Bottom + 2)
                ' Needs Score.IsMinor to hold an entry for every area; the label shows only from
                ' area 2 on, where the key or the mode changes.
                .Visible = a > 1 AndAlso (TonalityOf(a) <> TonalityOf(a - 1) Or Score.IsMinor(a) <> Score.IsMinor(a - 1))
                If .Visible Then .Text = fIndicator.KeyString(TonalityOf(a), Score.IsMinor(a)).Substring(DisplayIndex * 5, 5).TrimEnd
            End With
            Canvas.Controls.Add(KeyLabel)
            colKeyLabel.Add(KeyLabel)
        Next
        Canvas.BackgroundImage = flagScore
        Canvas.Invalidate()
    End Sub

    ''' <summary>
    ''' ItemNo 0 starts a new list in Box: colBoxItem is cleared and a blank first item added, so
    ''' choosing it gives chord 0. Any other ItemNo appends chord ChordIndex, by name to the box and
    ''' by number to colBoxItem, which keeps colBoxItem(k) matching Box.Items(k).
    ''' </summary>
    Public Sub Change_ChordBox(ByVal Box As ChordBox, ByVal ChordIndex As Integer, ByVal ItemNo As Integer)
        ' Box.Items is not emptied here, so a caller starting a new list must clear it first to
        ' keep the two lists aligned.
        If ItemNo = 0 Then
            colBoxItem.Clear()
            Box.Items.Add("")
        Else
            Box.Items.Add(fMessage.ChordName(ChordIndex))
            colBoxItem.Add(ChordIndex)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds fChord.tvwChord from the chords in colChords, in the categories and groups of
    ''' dlgNew's chord tree. Only categories and groups holding a loaded chord appear. A leaf's Tag is
    ''' its colChords key (n + 1000 in a minor score), which frmChord's click handler builds.
    ''' </summary>
    Public Sub ChordTreeView()
        ' category | StringWord of the category (major, minor) | group | StringWord of the group |
        ' chord numbers as in dlgNew, in its order
        Dim TreeTable() As String = { _
            "std|114|b1|115|1-5", "std|114|b3|116|11-14", "std|114|b5|117|21-23", _
            "79th|118|7th5|123|31-36", "79th|118|7th2|124|41-44", "79th|118|7th4|125|51-54", _
            "79th|118|9th|119|91-94", _
            "dd|120|5V|126|101-103", "dd|120|5V7|127|111-115", "dd|120|5V9|128|121-124", _
            "dd|120|5V7-|145|131-135", "dd|120|5V9-|146|141-144", _
            "od|147,148|2V|149|201-203 211-215 221-224", _
            "od|147,148|4V|150|231-233 241-245 251-254", _
            "od|147,148|6V|151|261-263 271-275 281-284 291-294", _
            "od|147,148|VI_3|154|301-302", _
            "m|121|m2|129|501-502", "m|121|m4|130|511-513", "m|121|m6|131|521", _
            "m|121|m7th2|132|531-534", "m|121|m7th4|133|541-544", "m|121|m9th|134|551-554", _
            "m|121|m9th5|135|561-564", "m|121|m7th5-|140|571-575", "m|121|m9th5-|136|581-583", _
            "m|121|m4V|152|601-604", "m|121|m6V|153|611-613 621-625 631-634 641-644", _
            "m|121|m-II|137|651-652", "m|121|mIV_|138|661-662", _
            "others|122|-II|141|311-312", "others|122|+IV7|144|321-324", "others|122|+I+IV|142|351-352", _
            "others|122|IV+6|143|331-332 341", "others|122|I7|155|361-364", _
            "others|122|III|156|371-375", "others|122|VI7|157|381-384", "others|122|VII|158|391-395"}
        Dim Item() As String, Range() As String, Words() As String
        Dim Key As String
        Dim I As Integer
        fChord.tvwChord.Nodes.Clear()
        For Each Line As String In TreeTable
            Item = Line.Split("|"c)
            For Each Numbers As String In Item(4).Split(" "c)
                ' A single number n becomes "n-n-n", and a span "1-5" becomes "1-5-1-5"; either
                ' way Range(0) and Range(1) are the bounds.
                Range = (Numbers & "-" & Numbers).Split("-"c)
                For I = CInt(Range(0)) To CInt(Range(1))
                    ' CInt(True) is -1, so a minor score adds 1000: 31 becomes "1031".
                    Key = CStr(I - Score.IsMinor(0) * 1000)
                    If colChords.Contains(Key) Then
                        With fChord.tvwChord.Nodes
                            If Not .ContainsKey(Item(0)) Then
                                ' A category with two word numbers, such as 147,148, takes its
                                ' name from the first in a major score and the last in a minor
                                ' one; a single number serves both.
                                Words = Item(1).Split(","c)
                                .Add(Item(0), fMessage.StringWord(CInt(Words(IIf(Score.IsMinor(0), Words.Length - 1, 0)))))
                            End If
                            With .Item(Item(0)).Nodes
                                If Not .ContainsKey(Item(2)) Then .Add(Item(2), fMessage.StringWord(CInt(Item(3))))
                                .Item(Item(2)).Nodes.Add(Key, fMessage.ChordName(CInt(Key))).Tag = Key
                            End With
                        End With
                    End If
                Next I
            Next Numbers
        Next Line
    End Sub
#End Region


#Region "Licence"
    ' A file of a licensed product is workable only while IsLicense is True (frmIO.OpenFiles decides it).
    Public IsLicense As Boolean
    ' One item per product, in the order of EntryCollection: the product code when it is
    ' registered on this machine, otherwise "".
    Public colLiEntry As New Collection
    ' The local (teacher) IDs read from DocFolderPath\LocalLi.txt.
    Public colLocalEntry As New Collection

    ' Product markers. A registered product stores Encryption(marker & volume serial) in its
    ' <P>Entry setting. The three Vol.1 markers are the plain values of older versions that
    ' frmBase.Update_CheckEntry looks for; each marker is the ID of the product's scores.
    Public Const EncodeID1S As String = "OKEDAWAY"  'Vol.1 Standard
    Public Const EncodeID1B As String = "NGROWING"  'Vol.1 Professional
    Public Const EncodeID1E As String = "WNANDOUT"  'Vol.1 EX
    Public Const EnCodeID2S As String = "EHIGHWAY"  'Vol.2 Standard
    Public Const EnCodeID2B As String = "THETRUTH"  'Vol.2 Professional
    Public Const EnCodeID2E As String = "OBESOSAD"  'Vol.2 EX
    Public Const EnCodeID3 As String = "TOMBLUES"   'CE Light
    Public Const EnCodeID4 As String = "TTLEWING"   'CE Light upgrade

    Private Const EncryptionKey As String = "DeskTopHarmony2"

    Private Declare Auto Function GetVolumeInformation Lib "kernel32.dll" _
    (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As System.Text.StringBuilder, _
     ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As UInteger, _
     ByRef lpMaximumComponentLength As UInteger, ByRef lpFileSystemFlags As UInteger, _
     ByVal lpFileSystemNameBuffer As System.Text.StringBuilder, ByVal nFileSystemNameSize As Integer) As Boolean

    ' Only the forms that frmRegist's boxes take: 16 characters whose 3rd and 6th are a product
    ' code, or the older keys of 10 ("C…"), 11 ("D…") or 12 ("E…") characters.
    Public Function IsLicensekey(ByVal Licensekey As String) As Boolean
        If Licensekey Is Nothing Then Return False
        Select Case Licensekey.Length
            Case 16
                Select Case Licensekey.Substring(2, 1) & Licensekey.Substring(5, 1)
                    Case "DC", "DD", "DE", "DF", "DG", "DH", "EA", "EB"
                        Return True
                End Select
            Case 10
                Return Licensekey.StartsWith("C")
            Case 11
                Return Licensekey.StartsWith("D")
            Case 12
                Return Licensekey.StartsWith("E")
        End Select
        Return False
    End Function

    Public Function IsEntry(ByVal Code As String) As Boolean
        If Code = "" Then Return False
        For Each Entry As String In colLiEntry
            If Entry = Code Then Return True
        Next
        Return False
    End Function

    ' Rebuilds colLiEntry from the stored entries; an entry counts only when it decodes to the
    ' product's marker followed by this machine's volume serial.
    Public Sub EntryCollection()
        ' The machine key keeps only upper-cased letters and digits, so the hex serial and a
        ' lower-case machine id are compared in the same form.
        Dim CPU As String = CleanUpText(VolumeSerialNumber(), True)
        ' The call order below fixes the positions in colLiEntry: 1 for Vol.1 Standard through 8
        ' for the CE Light upgrade, each holding its code or "".
        colLiEntry.Clear()
        With My.Settings
            AddEntry("STD1", .Vol1STDEntry, EncodeID1S, CPU)
            AddEntry("PRO1", .Vol1PROEntry, EncodeID1B, CPU)
            AddEntry("EX1", .Vol1EXEntry, EncodeID1E, CPU)
            AddEntry("STD2", .Vol2STDEntry, EnCodeID2S, CPU)
            AddEntry("PRO2", .Vol2PROEntry, EnCodeID2B, CPU)
            AddEntry("EX2", .Vol2EXEntry, EnCodeID2E, CPU)
            AddEntry("CEL1", .CEL01Entry, EnCodeID3, CPU)
            AddEntry("CEL2", .CEL02Entry, EnCodeID4, CPU)
        End With
    End Sub

    Private Sub AddEntry(ByVal Code As String, ByVal Entry As String, ByVal EncodeID As String, ByVal CPU As String)
        ' Empty and "Delete" settings count as unregistered; otherwise the decoded text must equal
        ' the product marker followed by the machine key.
        If Entry <> "" And Entry <> "Delete" AndAlso Encryption(Entry, True) = EncodeID & CPU Then
            colLiEntry.Add(Code)
        Else
            colLiEntry.Add("")
        End If
    End Sub

    ' The storage form of an entry: False encodes, True decodes. A check byte leads the data;
    ' what does not decode to a valid text gives "".
    Public Function Encryption(ByVal Text As String, ByVal IsDecode As Boolean) As String
        Try
            ' The key bytes repeat every Key.Length bytes, and each byte is also XORed with (i *
            ' 29 + 7) Mod 256: 7 for byte 0, 36 for byte 1 and 12 for byte 9.
            Dim Key() As Byte = System.Text.Encoding.UTF8.GetBytes(EncryptionKey)
            Dim Data() As Byte
            Dim Sum As Integer = 0
            If IsDecode = False Then
                Dim Plain() As Byte = System.Text.Encoding.UTF8.GetBytes(Text)
                ' Data has one byte more than the text: byte 0 holds the plain bytes' sum Mod 256
                ' XOR &HA5, the rest the masked bytes, and the whole is turned into Base64.
                ReDim Data(Plain.Length)
                For i As Integer = 0 To Plain.Length - 1
                    Sum = (Sum + Plain(i)) Mod 256
                    Data(i + 1) = Plain(i) Xor Key(i Mod Key.Length) Xor CByte((i * 29 + 7) Mod 256)
                Next
                Data(0) = CByte(Sum Xor &HA5)
                Return Convert.ToBase64String(Data)
            Else
                ' Decoding removes the mask, then gives "" unless the check byte matches and
                ' re-encoding reproduces the exact input text; bad Base64 and other failures also
                ' give "".
                Data = Convert.FromBase64String(Text)
                If Data.Length = 0 Then Return ""
                Dim Plain(Data.Length - 2) As Byte
                For i As Integer = 0 To Plain.Length - 1
                    Plain(i) = Data(i + 1) Xor Key(i Mod Key.Length) Xor CByte((i * 29 + 7) Mod 256)
                    Sum = (Sum + Plain(i)) Mod 256
                Next
                Dim Decoded As String = System.Text.Encoding.UTF8.GetString(Plain)
                If Data(0) <> CByte(Sum Xor &HA5) OrElse Encryption(Decoded, False) <> Text Then Return ""
                Return Decoded
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ' The serial number of the system volume; on other systems than Windows the machine id of
    ' the installation (/etc/machine-id). "" when there is none.
    Public Function VolumeSerialNumber() As String
        Try
            ' On Windows, the serial of the drive holding the system directory, as 8 upper-case
            ' hex digits: 0x1A2B3C4D gives "1A2B3C4D".
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Dim Serial As UInteger, MaxLength As UInteger, Flags As UInteger
                If GetVolumeInformation(Path.GetPathRoot(Environment.SystemDirectory), Nothing, 0, Serial, MaxLength, Flags, Nothing, 0) Then
                    Return Serial.ToString("X8")
                End If
            ElseIf File.Exists("/etc/machine-id") Then
                Return File.ReadAllText("/etc/machine-id").Trim
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ' Keeps only the letters and digits (drops spaces, NULs and marks such as "-"); Flag upper-cases them.
    Public Function CleanUpText(ByVal Text As String, ByVal Flag As Boolean) As String
        Dim NewText As String = ""
        If Text Is Nothing Then Return NewText
        For Each c As Char In Text
            If Char.IsLetterOrDigit(c) Then NewText &= c
        Next
        If Flag Then NewText = NewText.ToUpper
        Return NewText
    End Function

    ' The creator of a score is the user when its copyright is the user's creator ID.
    Public Function CreatorsID(ByVal Copyright As String) As Boolean
        Return Copyright <> "" And User.Copyright <> "" And Copyright = User.Copyright
    End Function
#End Region

End Module
