''' <summary>
''' One chord of the chord table. The global cChord is used only to load: Load(n) adds the chord
''' numbered n to colChords under the key CStr(n). Minor-key chords are numbered n + 1000. The slots
''' hold pitch classes relative to the tonic (0 = tonic in both modes), -1 when unused: slot 0 is
''' the bass tone, 1 the root (-1 when omitted), 2 the ninth, 3 the third, 5 the fifth, 6 the added
''' sixth and 7 the seventh. An inverted chord keeps its bass tone in its own slot as well.
''' </summary>
Public Class Chord
    ' One line per family of chords, parsed once into colTable:
    ' numbers | Group | Tensions | Minor | degree name | major tones | minor tones | chord symbol
    ' A number alone is the root position; ":3", ":5" and ":7" put that tone in the bass, and a
    ' trailing "r" omits the root. Tones are root, third, fifth, seventh, ninth, sixth and a pedal
    ' bass. An empty tone list means the family is not offered in that mode. The chord symbol
    ' (root pitch class and suffix) is given only where it is not the one the tones spell.
    Private Shared ReadOnly ChordTable() As String = { _
        "1 11:3|1|0|0|I|0,4,7|0,3,7", _
        "21:5|5|0|0|I|0,4,7|0,3,7", _
        "2 12:3|2|0|0|II|2,5,9|2,5,8", _
        "3 13:3 22:5|4|0|0|IV|5,9,0|5,8,0", _
        "4 14:3 23:5|5|0|0|V|7,11,2|7,11,2", _
        "5|6|0|0|VI|9,0,4|8,0,3", _
        "31 32:3 33:5 34:7 35:3r 36:5r|5|7|0|V7|7,11,2,5|7,11,2,5", _
        "41 42:3 43:5 44:7|2|7|0|II7|2,5,9,0|2,5,8,0", _
        "51 52:3 53:5 54:7|4|7|0|IV7|5,9,0,4|5,8,0,3", _
        "91 92:3r 93:5r 94:7r|5|9|0|V9|7,11,2,5,9|7,11,2,5,8", _
        "101 102:3 103:5|7|0|0|dV|2,6,9|2,6,9", _
        "111 112:3 113:5 114:7 115:5r|7|7|0|dV7|2,6,9,0|2,6,9,0", _
        "121 122:3r 123:5r 124:7r|7|9|0|dV9|2,6,9,0,4|2,6,9,0,3", _
        "131 132:3 133:5 134:7 135:5r|7|7|0|dV7-5||2,6,8,0", _
        "141 142:3r 143:5r 144:7r|7|9|0|dV9-5||2,6,8,0,3", _
        "201 202:3 203:5|8|0|0|V(II)|9,1,4|", _
        "211 212:3 213:5 214:7 215:5r|8|7|0|V7(II)|9,1,4,7|", _
        "221 222:3r 223:5r 224:7r|8|9|0|V9(II)|9,1,4,7,10|", _
        "231 232:3 233:5|9|0|0|V(IV)||0,4,7", _
        "241 242:3 243:5 244:7 245:5r|9|7|0|V7(IV)|0,4,7,10|0,4,7,10", _
        "251 252:3r 253:5r 254:7r|9|9|0|V9(IV)|0,4,7,10,2|0,4,7,10,1", _
        "261 262:3 263:5|10|0|0|V(VI)|4,8,11|3,7,10", _
        "271 272:3 273:5 274:7 275:5r|10|7|0|V7(VI)|4,8,11,2|3,7,10,1", _
        "281 282:3r 283:5r 284:7r|10|9|0|V9(VI)|4,8,11,2,5|3,7,10,1,5", _
        "291 292:3r 293:5r 294:7r|10|9|0|mV9(VI)||3,7,10,1,4", _
        "301:3|6|0|0|VI|9,0,4|8,0,3", _
        "302:3|6|0|1|mVI|8,0,3|", _
        "311 312:3|13|0|0|-II||1,5,8", _
        "321 322:3 323:5 324:7|12|7|0|+IV7||6,8,0,3|8,7", _
        "331 332:5|11|0|0|IV+6|5,9,0,,,2|5,8,0,,,2", _
        "341|11|7|0|V7/I|7,11,2,5,,,0|7,11,2,5,,,0", _
        "351|1|0|0|+I||0,4,7", _
        "352|4|0|0|+IV||5,9,0", _
        "361 362:3 363:5 364:7|1|7|0|I7|0,4,7,11|0,3,7,11", _
        "371|3|0|0|III|4,7,11|3,7,11", _
        "372 373:3 374:5 375:7|3|7|0|III7|4,7,11,2|3,7,11,2", _
        "381 382:3 383:5 384:7|6|7|0|VI7|9,0,4,7|8,0,3,7", _
        "391|0|0|0|VII|11,2,5|11,2,5", _
        "392 393:3 394:5 395:7|0|7|0|VII7|11,2,5,9|11,2,5,8", _
        "501 502:3|2|0|1|mII|2,5,8|", _
        "511 512:3 513:5|4|0|1|mIV|5,8,0|", _
        "521|6|0|1|mVI|8,0,3|", _
        "531 532:3 533:5 534:7|2|7|1|mII7|2,5,8,0|", _
        "541 542:3 543:5 544:7|4|7|1|mIV7|5,8,0,3|", _
        "551 552:3r 553:5r 554:7r|5|9|1|mV9|7,11,2,5,8|", _
        "561 562:3r 563:5r 564:7r|7|9|1|mdV9|2,6,9,0,3|", _
        "571 572:3 573:5 574:7 575:5r|7|7|1|dV7-5|2,6,8,0|", _
        "581:3r 582:5r 583:7r|7|9|1|mdV9-5|2,6,8,0,3|", _
        "601 602:3r 603:5r 604:7r|9|9|1|mV9(IV)|0,4,7,10,1|", _
        "611 612:3 613:5|10|0|1|V(mVI)|3,7,10|", _
        "621 622:3 623:5 624:7 625:5r|10|7|1|V7(mVI)|3,7,10,1|", _
        "631 632:3r 633:5r 634:7r|10|9|1|V9(mVI)|3,7,10,1,5|", _
        "641 642:3r 643:5r 644:7r|10|9|1|mV9(mVI)|3,7,10,1,4|", _
        "651 652:3|13|0|1|m-II|1,5,8|", _
        "661 662:5|11|0|1|mIV+6|5,8,0,,,2|"}
    ' Chord-symbol suffix by the third, fifth and seventh above the root, in semitones.
    Private Shared ReadOnly SymbolTable As String = _
        "4,7=|3,7=m|3,6=dim|4,8=aug|4,7,10=7|4,7,11=M7|3,7,10=m7|3,6,10=m7-5|3,6,9=dim7|3,7,11=mM7|4,8,11=augM7|4,6,10=7-5"
    ' Note names for ChordName1 and ChordName3, spelled as if the tonic were C.
    Private Shared ReadOnly NoteName() As String = {"C", "Db", "D", "Eb", "E", "F", "F#", "G", "Ab", "A", "Bb", "B"}
    Private Shared colTable As Dictionary(Of Integer, Chord)
    Private cChordPos(8) As Short
    Private cChordName1 As String = ""
    Private cChordName2 As String = ""
    Private cChordName3 As String = ""
    Private cGroup As Short
    Private cIndex As String = ""
    Private cInvert As Short
    Private cMinor As Boolean
    Private cName As String = ""
    Private cTensions As Short
    Default Public ReadOnly Property ChordPos(ByVal Index As Integer) As Short
        Get
            ChordPos = cChordPos(Index)
        End Get
    End Property
    Public ReadOnly Property ChordName1() As String
        Get
            ChordName1 = cChordName1
        End Get
    End Property
    Public ReadOnly Property ChordName2() As String
        Get
            ChordName2 = cChordName2
        End Get
    End Property
    Public ReadOnly Property ChordName3() As String
        Get
            ChordName3 = cChordName3
        End Get
    End Property
    Public ReadOnly Property Group() As Short
        Get
            Group = cGroup
        End Get
    End Property
    Public ReadOnly Property Index() As String
        Get
            Index = cIndex
        End Get
    End Property
    Public ReadOnly Property Invert() As Short
        Get
            Invert = cInvert
        End Get
    End Property
    Public ReadOnly Property Minor() As Boolean
        Get
            Minor = cMinor
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            Name = cName
        End Get
    End Property
    Public ReadOnly Property Tensions() As Short
        Get
            Tensions = cTensions
        End Get
    End Property
    ''' <summary>
    ''' Adds chord Index to colChords under the key CStr(Index) and returns True, or returns False
    ''' and adds nothing when the table does not define that number.
    ''' </summary>
    Public Function Load(ByVal Index As Integer) As Boolean
        Dim NewChord As Chord = Nothing
        If colTable Is Nothing Then BuildTable()
        If colTable.TryGetValue(Index, NewChord) Then
            colChords.Add(NewChord, CStr(Index))
            Load = True
        End If
    End Function
    Private Shared Sub BuildTable()
        Dim Item() As String, Tone() As String, Part() As String
        Dim Mode As Integer, I As Integer
        Dim Code As String, Root As Short, Bass As Short
        Dim NewChord As Chord
        colTable = New Dictionary(Of Integer, Chord)
        For Each Line As String In ChordTable
            Item = Line.Split("|"c)
            For Mode = 0 To 1
                If Item(5 + Mode) <> "" Then
                    Tone = (Item(5 + Mode) & ",,,,,,").Split(","c)
                    For Each Number As String In Item(0).Split(" "c)
                        Part = (Number & ":").Split(":"c)
                        Code = Part(1).TrimEnd("r"c)
                        NewChord = New Chord
                        With NewChord
                            .cIndex = CStr(CInt(Part(0)) + Mode * 1000)
                            .cGroup = CShort(Item(1))
                            .cTensions = CShort(Item(2))
                            .cMinor = (Item(3) = "1")
                            If Code <> "" Then .cInvert = CShort(InStr("357", Code))
                            .cName = Item(4) & IIf(Part(1).EndsWith("r"), "nr", "") & IIf(Code = "", "", "/" & Code)
                            For I = 0 To 8
                                .cChordPos(I) = -1
                            Next I
                            If Not Part(1).EndsWith("r") Then .cChordPos(1) = CShort(Tone(0))
                            .cChordPos(3) = CShort(Tone(1))
                            .cChordPos(5) = CShort(Tone(2))
                            If Tone(3) <> "" Then .cChordPos(7) = CShort(Tone(3))
                            If Tone(4) <> "" Then .cChordPos(2) = CShort(Tone(4))
                            If Tone(5) <> "" Then .cChordPos(6) = CShort(Tone(5))
                            ' Invert 0-3 picks the root, third, fifth or seventh; a pedal overrides it.
                            Bass = CShort(Tone(.cInvert))
                            If Tone(6) <> "" Then Bass = CShort(Tone(6))
                            .cChordPos(0) = Bass
                            ' The chord symbol is spelled from the tones, or taken from the table.
                            If Item.Length > 7 Then
                                Root = CShort(Item(7).Split(","c)(0))
                                .cChordName2 = Item(7).Split(","c)(1)
                            Else
                                Root = CShort(Tone(0))
                                .cChordName2 = Symbol(Root, Tone)
                            End If
                            .cChordName1 = NoteName(Root)
                            If Bass <> Root Then .cChordName3 = NoteName(Bass)
                        End With
                        colTable.Add(CInt(NewChord.cIndex), NewChord)
                    Next Number
                End If
            Next Mode
        Next Line
    End Sub
    ''' <summary>
    ''' The suffix of the chord symbol, e.g. "m", "7", "m7-5", "6" or "7(b9)".
    ''' </summary>
    Private Shared Function Symbol(ByVal Root As Short, ByVal Tone() As String) As String
        Dim Key As String = ""
        Dim I As Integer
        For I = 1 To 3
            If Tone(I) <> "" Then Key = Key & "," & (CInt(Tone(I)) - Root + 12) Mod 12
        Next I
        Symbol = ""
        For Each Entry As String In SymbolTable.Split("|"c)
            If "," & Entry.Split("="c)(0) = Key Then Symbol = Entry.Split("="c)(1)
        Next Entry
        If Tone(5) <> "" Then Symbol = Symbol & "6"
        If Tone(4) <> "" Then Symbol = Symbol & IIf((CInt(Tone(4)) - Root + 12) Mod 12 = 2, "(9)", "(b9)")
    End Function
End Class
''' <summary>
''' The chord chooser of one area. Index is the position of its ChordLabel in colChordLabel and
''' colChordBox, and Area the area it belongs to; Score_Initialize sets both.
''' </summary>
Public Class ChordBox
    Inherits ComboBox
    Dim BArea As Integer
    Dim BIndex As Integer
    Property Area() As Integer
        Get
            Area = BArea
        End Get
        Set(ByVal value As Integer)
            BArea = value
        End Set
    End Property
    Property Index() As Integer
        Get
            Index = BIndex
        End Get
        Set(ByVal value As Integer)
            BIndex = value
        End Set
    End Property
End Class
