Public Class Correct
    ''' <summary>
    ''' Holds the ten-slot row of the area before the current pair: slots 1-4 are voice pitches, 5
    ''' the area, 6 the recognized chord index or 0, and 7-10 the note indexes. Correct3Area reads
    ''' it as the first of three areas and then points it at its own first argument, so between
    ''' pairs it holds the row before the current first area. Correct_All clears it before a scan
    ''' and Correct_Area refills it before each pair. Because that assignment shares the collection
    ''' object, clearing colArea3 also empties the collection last passed to Correct3Area as
    ''' colArea1.
    ''' </summary>
    Private colArea3 As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' First and second area of the finding, as passed by the rule that recorded it;
    ''' NewChordCorrect also copies them into CheckArea1 and CheckArea2.
    ''' </summary>
    Private cArea1 As Integer
    Private cArea2 As Integer
    ''' <summary>
    ''' Range of areas Correct_Area tests when it disables findings before rechecking: a finding is
    ''' disabled when this range covers a rechecked pair, or when both ends equal the rechecked
    ''' area. The code-29 rule in Correct3Area starts it at the earlier of its three areas.
    ''' </summary>
    Private cCheckArea1 As Integer
    Private cCheckArea2 As Integer
    ''' <summary>
    ''' Chord indexes of the two areas, filled only by NewChordCorrect; note findings leave them 0.
    ''' </summary>
    Private cChordIndex1 As Integer
    Private cChordIndex2 As Integer
    ''' <summary>
    ''' Index of each area's ChordLabel for chord findings, taken from the label's Index property.
    ''' </summary>
    Private cChordLabel1 As Integer
    Private cChordLabel2 As Integer
    Private cColorNumber As Short
    ''' <summary>
    ''' Rule code of the finding. One code can come from several places: 29 from Correct3Area and
    ''' One_Base3, 31 from both VoiceInterval forms, 7 from forbidden_Interval and Correct3Area, and
    ''' 24 from Correct_All.
    ''' </summary>
    Private cCorrectNumber As Integer
    ''' <summary>
    ''' True from New; Correct_Area sets it to False for findings it is about to recompute, and
    ''' leaves them in colCorrect.
    ''' </summary>
    Private cEnabled As Boolean
    ''' <summary>
    ''' Set once in New from MaxCorrectIndex; the same number, as a string, is the item's key in
    ''' colCorrect.
    ''' </summary>
    Private cIndex As Integer
    Private cLabel As Integer
    ''' <summary>
    ''' Note indexes of the notes concerned, set only by NewClassCorrect; chord findings leave them
    ''' 0.
    ''' </summary>
    Private cNote1 As Integer
    Private cNote2 As Integer
    Private cNote3 As Integer
    Private cNote4 As Integer
    ''' <summary>
    ''' False from New.
    ''' </summary>
    Private cVisible As Boolean
    ''' <summary>
    ''' Voice numbers 1 to 4 of the notes concerned. Some rules pass the same voice twice, and
    ''' forbidden_Interval and the code-7 rule in Correct3Area pass 0 as Voice2.
    ''' </summary>
    Private cVoice1 As Short
    Private cVoice2 As Short
    Public Property Area1() As Integer
        Get
            Area1 = cArea1
        End Get
        Set(ByVal Value As Integer)
            cArea1 = Value
        End Set
    End Property
    Public Property Area2() As Integer
        Get
            Area2 = cArea2
        End Get
        Set(ByVal Value As Integer)
            cArea2 = Value
        End Set
    End Property
    Public Property CheckArea1() As Integer
        Get
            CheckArea1 = cCheckArea1
        End Get
        Set(ByVal Value As Integer)
            cCheckArea1 = Value
        End Set
    End Property
    Public Property CheckArea2() As Integer
        Get
            CheckArea2 = cCheckArea2
        End Get
        Set(ByVal Value As Integer)
            cCheckArea2 = Value
        End Set
    End Property
    Public Property ChordIndex1() As Integer
        Get
            ChordIndex1 = cChordIndex1
        End Get
        Set(ByVal Value As Integer)
            cChordIndex1 = Value
        End Set
    End Property
    Public Property ChordIndex2() As Integer
        Get
            ChordIndex2 = cChordIndex2
        End Get
        Set(ByVal Value As Integer)
            cChordIndex2 = Value
        End Set
    End Property
    Public Property ChordLabel1() As Integer
        Get
            ChordLabel1 = cChordLabel1
        End Get
        Set(ByVal Value As Integer)
            cChordLabel1 = Value
        End Set
    End Property
    Public Property ChordLabel2() As Integer
        Get
            ChordLabel2 = cChordLabel2
        End Get
        Set(ByVal Value As Integer)
            cChordLabel2 = Value
        End Set
    End Property
    Public Property ColorNumber() As Short
        Get
            ColorNumber = cColorNumber
        End Get
        Set(ByVal Value As Short)
            cColorNumber = Value
        End Set
    End Property
    Public Property CorrectNumber() As Integer
        Get
            CorrectNumber = cCorrectNumber
        End Get
        Set(ByVal Value As Integer)
            cCorrectNumber = Value
        End Set
    End Property
    Public Property Enabled() As Boolean
        Get
            Enabled = cEnabled
        End Get
        Set(ByVal Value As Boolean)
            cEnabled = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only: only New sets cIndex, so the value stays equal to the key under which the item
    ''' was added to colCorrect.
    ''' </summary>
    Public ReadOnly Property Index() As Integer
        Get
            Index = cIndex
        End Get
    End Property
    Public Property CorrectLabel() As Integer
        Get
            CorrectLabel = cLabel
        End Get
        Set(ByVal Value As Integer)
            cLabel = Value
        End Set
    End Property
    Public Property Note1() As Integer
        Get
            Note1 = cNote1
        End Get
        Set(ByVal Value As Integer)
            cNote1 = Value
        End Set
    End Property
    Public Property Note2() As Integer
        Get
            Note2 = cNote2
        End Get
        Set(ByVal Value As Integer)
            cNote2 = Value
        End Set
    End Property
    Public Property Note3() As Integer
        Get
            Note3 = cNote3
        End Get
        Set(ByVal Value As Integer)
            cNote3 = Value
        End Set
    End Property
    Public Property Note4() As Integer
        Get
            Note4 = cNote4
        End Get
        Set(ByVal Value As Integer)
            cNote4 = Value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Visible = cVisible
        End Get
        Set(ByVal Value As Boolean)
            cVisible = Value
        End Set
    End Property
    Public Property Voice1() As Short
        Get
            Voice1 = cVoice1
        End Get
        Set(ByVal Value As Short)
            cVoice1 = Value
        End Set
    End Property
    Public Property Voice2() As Short
        Get
            Voice2 = cVoice2
        End Get
        Set(ByVal Value As Short)
            cVoice2 = Value
        End Set
    End Property
    Public Function GetNotePitch(ByVal Area As Integer, ByVal Voice As Short, ByVal IsIndex As Boolean) As Integer
        Dim Note As clsNotes
        Dim NoteStart As Integer
        Dim NotePitch As Integer
        Dim I As Integer, J As Integer
        ' First pass: only enabled notes that start exactly at Area are considered, and an exact
        ' voice match ends the search at once.
        For I = 1 To colNotes.Count
            Note = colNotes(I)
            With Note
                If .Enabled(I) And .Area(I) = Area Then
                    If .Voice(I) = Voice Then
                        If IsIndex Then
                            NotePitch = .NoteIndex(I)
                        Else
                            NotePitch = .PitchNumber(I)
                        End If
                        Exit For
                    ' (Voice + 1) \ 2 maps voices 1 and 2 to 1 and voices 3 and 4 to 2, so a note
                    ' whose voice is -1 or -2 is taken as shared by that pair. Its negative voice
                    ' number becomes the result, but the loop goes on, so a later exact voice
                    ' match replaces it. If none does, the negative value is returned, and because
                    ' it is nonzero it also skips the held-note search. Callers only treat values
                    ' above 0 as pitches.
                    ElseIf .Voice(I) = -((Voice + 1) \ 2) Then
                        NotePitch = .Voice(I)
                    End If
                End If
            End With
        Next I
        ' Second pass, reached only when nothing was found at Area: it searches for a note that
        ' began earlier and is still held.
        If NotePitch = 0 Then
            Dim Bar As Integer
            Dim Beat As Single
            ' Areas per bar are TimeSignature_Upper times Resolution. With 4 and 2 that is 8, so
            ' area 10 gives (9 \ 8) + 1 = bar 2 and area 8 gives bar 1.
            Bar = (Area - 1) \ (Score.TimeSignature_Upper * Score.Resolution) + 1
            ' Length of one area in the units of Duration: with TimeSignature_Lower 4 and
            ' Resolution 2 this is 1 / 4 / 2 = 0.125.
            Beat = 1 / Score.TimeSignature_Lower / Score.Resolution
            For J = 1 To colNotes.Count
                Note = colNotes(J)
                With Note
                    ' A note counts only inside Area's bar, so a note started in an earlier bar is
                    ' never found here. The span from its start through Area must fit in its
                    ' duration: a note at area 9 with Duration 0.25 covers area 10, since (10 - 9
                    ' + 1) * 0.125 = 0.25, but not area 11, which needs 0.375. Requiring a start
                    ' after NoteStart lets a later qualifying note replace an earlier one,
                    ' whatever order colNotes holds them in.
                    If .Enabled(J) And .Bar(J) = Bar And .Area(J) < Area And .Voice(J) = Voice And _
                    .Area(J) > NoteStart And (Area - .Area(J) + 1) * Beat <= .Duration(J) Then
                        If IsIndex Then
                            NotePitch = .NoteIndex(J)
                        Else
                            NotePitch = .PitchNumber(J)
                        End If
                        ' Remembered so that only a note starting later can take over.
                        NoteStart = .Area(J)
                    End If
                End With
            Next J
        End If
        GetNotePitch = NotePitch
    End Function
    ''' <summary>
    ''' Picks one chord index for Area from ChordCollection, the candidates from
    ''' GetAreaChordCollection. A nonzero ChordIndex (the label's chord) is tested first if it is
    ''' among the candidates: it is returned if it fits the voicing, and 0 is returned if it does
    ''' not. When it is 0 or not a candidate, every candidate is scored instead. Voice 1 must always
    ''' sound ChordPos(0), and each of ChordPos(1) to ChordPos(8) that is 0 or more is counted
    ''' against the four voices, with rules for which positions may be missing or doubled.
    ''' </summary>
    Public Function GetAreaChord(ByVal ChordCollection As Collection, ByVal Area As Integer, ByVal ChordIndex As Integer) As Integer
        Dim Pitch(4) As Short, ChordPos(8) As Short
        Dim Chord As Chord
        Dim Tonality As Short, Temp As Short
        Dim CheckSelect As Integer
        Dim I As Integer, J As Integer
        Dim Count As Short
        Dim Tension As Short
        ' Key offset used to reduce each pitch to 0-11 relative to the key. Tonality 2 with
        ' IsMinor 0 gives 14, so pitch 62 becomes (62 + 60 - 14) Mod 12 = 0. The added 60 keeps
        ' the left operand of Mod from going negative when Tonality exceeds the pitch, because Mod
        ' keeps the sign of its left operand.
        Tonality = Score.Tonality(Area) * 7 + Score.IsMinor(Area) * 3
        For I = 1 To 4
            ' -2 marks a voice with no positive pitch: nothing sounding, or a shared-voice result
            ' from GetNotePitch.
            Pitch(I) = -2
            Temp = GetNotePitch(Area, I, False)
            If Temp > 0 Then
                Pitch(I) = (Temp + 60 - Tonality) Mod 12
            End If
        Next I
        ' Chord is the colChords entry with the label's index and supplies Tensions, Invert, Group
        ' and ChordPos to the missing and doubled position rules; Chord1 is the candidate with the
        ' same index.
        If ChordIndex > 0 Then
            Chord = colChords(CStr(ChordIndex))
            For Each Chord1 As Chord In ChordCollection
                If Chord1.Index = CStr(ChordIndex) Then
                    ' Voice 1 must sound ChordPos(0). If it does not, the label's chord is
                    ' rejected with 0 and no other candidate is tried.
                    If Pitch(1) <> Chord1.ChordPos(0) Then
                        GetAreaChord = 0
                        Exit Function
                    Else
                        ' Count is the number of voices sounding position I. Each position reached
                        ' adds 1 to Tension, a doubled one adds 2, and any rule below that rejects
                        ' returns 0 at once.
                        For I = 1 To 8
                            Count = 0
                            If Chord1.ChordPos(I) >= 0 Then
                                For J = 1 To 4
                                    If Chord1.ChordPos(I) = Pitch(J) Then
                                        Count = Count + 1
                                    End If
                                Next J
                                Select Case Count
                                    Case 0
                                        Select Case I
                                            Case 5
                                                If Not (ChordIndex = 1 - Score.IsMinor(Area) * 1000 Or _
                                                Chord.Tensions >= 7 And Chord.Invert = 0) Then
                                                    GetAreaChord = 0
                                                    Exit Function
                                                End If
                                            Case 8
                                            Case Else
                                                GetAreaChord = 0
                                                Exit Function
                                        End Select
                                    Case 2
                                        With Chord
                                            If .ChordPos(I) = .ChordPos(0) Then
                                                If .Invert = 3 Then
                                                    GetAreaChord = 0
                                                    Exit Function
                                                End If
                                            ElseIf Not (.Index = 1 - Score.IsMinor(Area) * 1000 Or _
                                               .Invert = 1 Or (.Invert = 0 And I = 1) Or _
                                               (.Group = 6 And I = 3) Or _
                                               (.Invert = 2 And I = 7 And .ChordPos(1) < 0)) Then
                                                GetAreaChord = 0
                                                Exit Function
                                            End If
                                        End With
                                        ' Together with the increment after the Select, a doubled
                                        ' position adds 2.
                                        Tension = Tension + 1
                                    ' Three voices on one position are allowed only for chord
                                    ' index 1 or its 1001 form; four voices always reject.
                                    Case 3
                                        If Chord1.Index <> 1 - Score.IsMinor(Area) * 1000 Then
                                            GetAreaChord = 0
                                            Exit Function
                                        End If
                                    Case 4
                                        GetAreaChord = 0
                                        Exit Function
                                End Select
                                ' Reached for every defined position that was not rejected,
                                ' including an allowed missing position 5 or 8.
                                Tension = Tension + 1
                            End If
                        Next I
                        ' More than 2 is needed, for example three defined positions passed, or
                        ' two positions with one of them doubled (1 + 2).
                        If Tension > 2 Then
                            GetAreaChord = ChordIndex
                        Else
                            GetAreaChord = 0
                        End If
                        Exit Function
                    End If
                End If
            Next Chord1
        End If
        ' Reached when ChordIndex is 0 or not among the candidates. Every candidate is scored, and
        ' the result is the first with a score above 2, else the last with exactly 2, else 0.
        If GetAreaChord = 0 Then
            For Each Chord1 As Chord In ChordCollection
                With Chord1
                    ' Builds ChordPos(0..8) for this candidate. A 0 marks the rejecting position
                    ' and stops the build; otherwise a position holds 1 plus its voice count.
                    ' Position 0 only checks that voice 1 sounds ChordPos(0).
                    For I = 0 To 8
                        ' Cleared first, so a position that exits the loop is left at 0.
                        ChordPos(I) = 0
                        If I = 0 Then
                            If .ChordPos(I) <> Pitch(1) Then
                                Exit For
                            End If
                        Else
                            Count = 0
                            For J = 1 To 4
                                If .ChordPos(I) = Pitch(J) Then
                                    Count = Count + 1
                                End If
                            Next J
                            ' Positions below 0 skip the rules and are stored as 1 plus the number
                            ' of voices equal to them.
                            If .ChordPos(I) >= 0 Then
                                Select Case Count
                                    Case 0
                                        Select Case I
                                            Case 5
                                                If Not (.Index = 1 - Score.IsMinor(Area) * 1000 Or _
                                                (.Tensions >= 7 And .Invert = 0)) Then Exit For
                                            Case 8
                                            Case Else
                                                Exit For
                                        End Select
                                    Case 2
                                        If .ChordPos(I) = .ChordPos(0) Then
                                            If .Invert = 3 Then Exit For
                                        ElseIf Not (.Index = 1 - Score.IsMinor(Area) * 1000 Or _
                                            .Invert = 1 Or (.Invert = 0 And I = 1) Or _
                                            (.Group = 6 And I = 3) Or _
                                            (.Invert = 2 And I = 7 And .ChordPos(1) < 0)) Then
                                            Exit For
                                        End If
                                    ' Three or more voices on one position pass only for position
                                    ' 1 of chord index 1 or 1001; unlike the label check above,
                                    ' four are treated the same as three.
                                    Case Is > 2
                                        If Not (.Index = 1 - Score.IsMinor(Area) * 1000 And I = 1) Then Exit For
                                End Select
                            End If
                        End If
                        ChordPos(I) = 1 + Count
                    Next I
                    Tension = 0
                    ' Score: each position with at least one voice adds 1, and a doubled one still
                    ' adds only 1. The first 0 resets the score and stops the scan, which also
                    ' keeps it from reading entries past the rejecting position that are left over
                    ' from the previous candidate.
                    For J = 0 To 8
                        If ChordPos(J) >= 2 Then
                            Tension = Tension + 1
                        ElseIf ChordPos(J) = 0 Then
                            Tension = 0
                            Exit For
                        End If
                    Next J
                    ' Example: a candidate whose defined positions 1, 3 and 5 are each sounded by
                    ' one voice gets entries of 2 there and a score of at least 3, so it is
                    ' returned at once. One with just two sounded positions becomes the fallback
                    ' instead.
                    If Tension > 2 Then
                        GetAreaChord = CInt(Chord1.Index)
                        Exit For
                    ElseIf Tension = 2 Then
                        CheckSelect = CInt(Chord1.Index)
                    End If
                End With
            Next Chord1
            ' Chords with a score of exactly 2 are used only when no candidate scored higher.
            If GetAreaChord = 0 Then GetAreaChord = CheckSelect
        End If
    End Function
    ''' <summary>
    ''' Returns, in colChords order, every chord whose positions contain the key-relative pitch of
    ''' each checked voice: voice 1 must sound ChordPos(0), and voices 2-4 may sound any of
    ''' ChordPos(1) to ChordPos(8). Voice 0 checks all four voices; any other value checks just that
    ''' one. A voice with no positive pitch matches any chord, so an area with nothing sounding
    ''' returns every chord.
    ''' </summary>
    Public Function GetAreaChordCollection(ByRef Area As Integer, ByVal Voice As Short) As Collection
        Dim VoiceStart As Short, VoiceEnd As Short
        Dim Pitch(4) As Short
        Dim Tonality As Short, Temp As Short
        Dim Count As Short, I As Integer, J As Integer
        Dim ChordPos() As Short
        Tonality = Score.Tonality(Area) * 7 + Score.IsMinor(Area) * 3
        For I = 1 To 4
            Pitch(I) = -2
            Temp = GetNotePitch(Area, I, False)
            If Temp > 0 Then
                Pitch(I) = (Temp + 60 - Tonality) Mod 12
            End If
        Next I
        GetAreaChordCollection = New Microsoft.VisualBasic.Collection
        If Voice = 0 Then
            VoiceStart = 1
            VoiceEnd = 4
        Else
            VoiceStart = Voice
            VoiceEnd = Voice
        End If
        For Each Chord1 As Chord In colChords
            ' ReDim clears the per-voice match flags for each chord; a flag of 1 means the voice
            ' fits.
            ReDim ChordPos(4)
            With Chord1
                For I = VoiceStart To VoiceEnd
                    If I = 1 Then
                        If Pitch(I) = -2 Or Pitch(I) = .ChordPos(0) Then ChordPos(I) = 1
                    Else
                        For J = 1 To 8
                            If Pitch(I) = -2 Or Pitch(I) = .ChordPos(J) Then
                                ChordPos(I) = 1
                                Exit For
                            End If
                        Next J
                    End If
                Next I
                Count = 0
                For I = VoiceStart To VoiceEnd
                    If ChordPos(I) = 1 Then Count = Count + 1
                Next I
                ' Kept only when every checked voice fits: with Voice 0 that needs all four flags,
                ' with Voice 3 just the one.
                If Count = VoiceEnd - VoiceStart + 1 Then GetAreaChordCollection.Add(Chord1)
            End With
        Next Chord1
    End Function
    ''' <summary>
    ''' Returns the chord name from fMessage only when exactly one chord fits all four voices; no
    ''' fit or several fits give an empty string.
    ''' </summary>
    Public Function GetAreaChordName(ByVal Area As Integer) As String
        Dim ChordCollection As Collection
        Dim Chord As Chord
        GetAreaChordName = ""
        ChordCollection = Me.GetAreaChordCollection(Area, 0)
        If ChordCollection.Count = 1 Then
            Chord = ChordCollection(1)
            GetAreaChordName = fMessage.ChordName(Chord.Index)
        End If
    End Function
    ''' <summary>
    ''' Returns 0 without scoring when no chord fits every voice of Area. Otherwise GetAreaChord
    ''' returns the labelled ChordIndex if it is a candidate and fits, 0 if it is a candidate and
    ''' fails, and the best-scoring candidate if it is not a candidate.
    ''' </summary>
    Public Function CheckChord(ByVal ChordIndex As Integer, ByVal Area As Integer) As Integer
        Dim ChordCollection As Collection
        CheckChord = 0
        ChordCollection = GetAreaChordCollection(Area, 0)
        If ChordCollection.Count > 0 Then
            CheckChord = GetAreaChord(ChordCollection, Area, ChordIndex)
        End If
    End Function
    ''' <summary>
    ''' Returns a progression rule code for the move from chord 1 to chord 2, or 0 when no rule
    ''' applies. The rules are tested in sequence and each match overwrites the result, so the code
    ''' of the last matching rule is returned.
    ''' </summary>
    Public Function ChordSequence(ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer, ByVal Bar1 As Integer, ByVal Bar2 As Integer, _
    ByVal Beat1 As Integer, ByVal Beat2 As Integer) As Short
        Dim Chord1 As Chord, Chord2 As Chord
        Dim Gr1 As Short, Gr2 As Short
        Dim Temp1 As Integer, Temp2 As Integer
        Chord1 = colChords(CStr(ChordIndex1))
        Chord2 = colChords(CStr(ChordIndex2))
        Gr1 = Chord1.Group
        Gr2 = Chord2.Group
        ' Both indexes are shifted by 1000 times IsMinor at area 0, read once for both chords.
        ' When IsMinor(0) is -1, index 1021 compares as 21, so the literal codes below match
        ' either form.
        Temp1 = ChordIndex1 + 1000 * Score.IsMinor(0)
        Temp2 = ChordIndex2 + 1000 * Score.IsMinor(0)
        ' Same group: a change between two different chords gives 106, 113 or 101 depending on the
        ' first chord, and a repeated chord gives 129 only in scores of fewer than 6 bars.
        If Gr1 = Gr2 Then
            If Gr1 <> 1 Then
                If Temp1 <> Temp2 Then
                    ' From 21: moving to anything but 4 or 31 gives 106, and moving to 4 or 31
                    ' across a bar line gives 113 unless both chords sit on beat 1.
                    If Temp1 = 21 Then
                        If Temp2 <> 4 And Temp2 <> 31 Then
                            ChordSequence = 106
                        ElseIf Bar1 <> Bar2 Then
                            If Not (Beat1 = 1 And Beat2 = 1) Then
                                ChordSequence = 113
                            End If
                        End If
                    ElseIf Not (Chord1.Tensions = 0 And Chord2.Tensions = 7) Then
                        ' Any other change within the group gives 101, except from a chord with
                        ' Tensions 0 to one with Tensions 7.
                        ChordSequence = 101
                    End If
                ElseIf Score.Bars < 6 Then
                    ChordSequence = 129
                End If
            ElseIf Temp1 = Temp2 And Score.Bars < 6 Then
                ' Group 1 gives no code for a change of chord inside it, only 129 for a repeated
                ' chord in a short score.
                ChordSequence = 129
            End If
        Else
            ' Different groups. A Gr2 of 0 skips both group tables, and a Gr2 of 8 to 10 skips
            ' only the first.
            If Gr2 <> 0 Then
                If Gr2 <= 7 Or Gr2 > 10 Then
                    ' First table, chosen by the first chord's group. Inside a group's block a
                    ' later If overwrites an earlier code: group 4 to group 6 first sets 103, and
                    ' 127 replaces it when Temp1 is 22 and Temp2 is not 1.
                    Select Case Gr1
                        Case 1
                            If Chord1.Invert = 1 And Gr2 = 11 Then ChordSequence = 119
                        Case 2
                            Select Case Gr2
                                Case 1, 2, 3, 4, 6, 11, 12, 13
                                    ChordSequence = 102
                            End Select
                        Case 4
                            Select Case Gr2
                                Case 6
                                    ChordSequence = 103
                            End Select
                            If Chord1.Tensions = 7 Then
                                Select Case Gr2
                                    Case 1
                                        ChordSequence = 120
                                    Case 2
                                        If Not (Chord2.Invert = 1 And Chord1.Invert = 0) Then ChordSequence = 121
                                    Case 5
                                        If Temp2 = 21 Then ChordSequence = 122
                                    Case 7
                                        If Not (Chord2.Invert = 1 And Chord2.Tensions <> 9 And Chord1.Invert = 0) Then ChordSequence = 123
                                End Select
                            End If
                            If Temp1 = 22 Then
                                If Temp2 <> 1 Then ChordSequence = 127
                            End If
                        Case 5
                            Select Case Gr2
                                Case 2, 4, 11, 12, 13
                                    ChordSequence = 104
                                Case 5
                                    If Not (Temp1 = 21 And Chord2.Invert = 0 And Chord2.Tensions <= 7) Then ChordSequence = 106
                                Case 6
                                    If Not (Chord1.Invert = 0 And Chord1.Tensions <= 7) Then ChordSequence = 124
                            End Select
                            If Temp1 = 23 Then
                                If Not (Temp2 = 1 Or Temp2 = 11) Then ChordSequence = 125
                            End If
                        Case 6
                            Select Case Gr2
                                Case 1, 10
                                    ChordSequence = 105
                            End Select
                            Select Case Temp2
                                Case 411, 412
                                    ChordSequence = 118
                            End Select
                        Case 7
                            If Gr2 <> 5 Then ChordSequence = 108
                        Case 8
                            If Not (Gr2 = 2 And Chord2.Minor = 0) Then ChordSequence = 109
                        Case 9
                            If Gr2 <> 4 Then ChordSequence = 110
                        Case 10
                            If Gr2 <> 6 Then ChordSequence = 111
                    End Select
                End If
                ' Second table, applied even when Gr2 is 8 to 10; its codes replace any from the
                ' first table.
                Select Case Gr1
                    Case 2
                        If Chord1.Tensions = 7 Then
                            If Gr2 = 7 And Chord2.Tensions = 0 Or Gr2 = 8 Then ChordSequence = 126
                        End If
                    Case 11
                        If Not (Temp2 = 1 Or Temp2 = 412) Then ChordSequence = 115
                    Case 12
                        If Not (Gr2 = 5 And (Chord2.Invert = 0 Or Chord2.Invert = 3) Or _
                                Temp2 = 21 Or (Gr2 = 7 And Chord2.Tensions = 9)) Then ChordSequence = 125
                    Case 13
                        If Not (Gr2 = 5 And Temp2 <> 21) Then ChordSequence = 112
                End Select
            End If
            ' Checked for every group change, including a Gr2 of 0: Temp1 352 needs Temp2 351, and
            ' Temp1 351 flags any positive Temp2.
            Select Case Temp1
                Case 352
                    If Temp2 <> 351 Then ChordSequence = 117
                Case 351
                    If Temp2 > 0 Then ChordSequence = 116
            End Select
            ' From a chord with nonzero Minor to one with Minor 0 gives 107, unless Gr2 is 1 or 7
            ' to 10, Gr2 is 5 without Tensions 9, Temp2 is 21, or Gr1 is 8 to 10. Coming last, 107
            ' overrides every earlier code.
            If Chord1.Minor <> 0 Then
                If Chord2.Minor = 0 Then
                    If Not (Gr2 = 1 Or Gr2 = 7 Or Gr2 = 8 Or Gr2 = 9 Or Gr2 = 10 Or _
                    (Gr2 = 5 And Chord2.Tensions <> 9) Or Temp2 = 21 Or _
                    Gr1 = 8 Or Gr1 = 9 Or Gr1 = 10) Then ChordSequence = 107
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Rebuilds every finding for the score and returns how many there are. For each area with four
    ''' pitched notes and NoteCount above 0, the next such area is found, both rows are built, and
    ''' the single-area, two-area, three-area and progression rules run on them. The loop then jumps
    ''' to that next area. Progress is shown on frmBase's bar, and the summary goes to its label.
    ''' </summary>
    Public Function Correct_All(ByVal ViewCorrect As Boolean) As Integer
        ' Two ten-slot rows: 0 for the current area and 1 for the next; slot 0 is unused.
        Dim IndexCheck(1, 10) As Integer
        Dim Temp As String
        Dim I As Integer, J As Integer
        Dim I1 As Integer, J1 As Integer
        Dim IsSuccess As Short
        Dim AreaCount As Integer
        Dim Value As Integer
        Dim Total As Integer
        Dim LabelIndex1 As Integer
        Dim Bar1 As Integer
        Dim Beat1 As Integer
        Dim LabelIndex2 As Integer
        Dim Bar2 As Integer
        Dim Beat2 As Integer
        Dim Temp1 As ChordLabel

        ' Clearing colArea3 makes the first pair run without a previous row, and resetting
        ' MaxCorrectIndex restarts finding keys at 1 in the emptied colCorrect.
        colArea3.Clear()
        colCorrect.Clear()
        MaxCorrectIndex = 0
        With My.Forms.frmBase
            .lblMessage.Text = ""
            .PrgBar.Maximum = Score.AreaCount
            .PrgBar.Value = 0
            .PrgBar.Visible = True
            .Refresh()
        End With
        For AreaCount = 1 To Score.AreaCount
            ' Only areas with four pitched notes and NoteCount above 0 start a pair; other areas
            ' just advance the progress bar.
            If CurrentArea(AreaCount, "PitchNoteCount") = 4 And CurrentArea(AreaCount, "NoteCount") > 0 Then
                Dim colArea1 As Collection
                Dim colArea2 As Collection
                Dim C_Array(1) As Integer
                colArea1 = New Microsoft.VisualBasic.Collection
                colArea2 = New Microsoft.VisualBasic.Collection
                J = AreaCount
                C_Array(0) = AreaCount
                ' Looks for the next area whose NoteCount is above 0, passing over areas with 0.
                ' It stops early at an area with fewer than four pitched notes, or past the last
                ' area with IsSuccess 0. IsSuccess is set to 1 only after both checks pass, so a
                ' search that runs off the end leaves a single row to check.
                Do
                    J = J + 1
                    If J > Score.AreaCount Then
                        IsSuccess = 0
                        Exit Do
                    ElseIf CurrentArea(J, "PitchNoteCount") < 4 Then
                        Exit Do
                    End If
                    IsSuccess = 1
                Loop While CurrentArea(J, "NoteCount") <= 0
                ' J, the area that ended the search, becomes the second row and, through AreaCount
                ' = J - 1 below, the next first area.
                C_Array(1) = J
                ' IsSuccess doubles as the last row index, so with 0 only the current area's row
                ' is built.
                For I1 = 0 To IsSuccess
                    For J1 = 1 To 4
                        ' Slots 1-4 hold the voices' pitch numbers and slots 7-10 their note
                        ' indexes, the layout every rule method reads.
                        IndexCheck(I1, J1) = GetNotePitch(C_Array(I1), J1, False)
                        IndexCheck(I1, J1 + 6) = GetNotePitch(C_Array(I1), J1, True)
                    Next J1
                    ' The chord label is read at the position equal to the area number, and its
                    ' ChordIndex is checked against the voicing; slot 6 gets the recognized index
                    ' or 0.
                    Temp1 = colChordLabel(C_Array(I1))
                    IndexCheck(I1, 5) = C_Array(I1)
                    IndexCheck(I1, 6) = CheckChord(Temp1.ChordIndex, C_Array(I1))
                    For J1 = 1 To 10
                        If I1 = 0 Then
                            colArea1.Add(IndexCheck(I1, J1))
                        Else
                            colArea2.Add(IndexCheck(I1, J1))
                        End If
                    Next J1
                Next I1
                fMain.CheckNotePitch(AreaCount)
                ' Single-area rules for the current area. This must run before Correct3Area below,
                ' which moves colArea3 on from the previous row to this one.
                Correct1Area(colArea1)
                If IsSuccess > 0 Then
                    ' When the second area lacks four pitched notes, the whole scan ends here, not
                    ' just this pair.
                    If CurrentArea(colArea2(5), "PitchNoteCount") = 4 Then
                        If AreaCount = Score.AreaCount Then Exit For
                        Correct2Area(colArea1, colArea2)
                        Correct3Area(colArea1, colArea2)
                        ' Finds the label index, bar and beat of both areas by matching
                        ' ChordLabel.Area.
                        For I = 1 To colChordLabel.Count
                            Temp1 = colChordLabel(I)
                            With Temp1
                                If .Area = colArea1(5) Then
                                    LabelIndex1 = .Index
                                    Bar1 = .Bar
                                    Beat1 = .Beat
                                ElseIf .Area = colArea2(5) Then
                                    LabelIndex2 = .Index
                                    Bar2 = .Bar
                                    Beat2 = .Beat
                                End If
                            End With
                        Next I
                        ' A progression code is recorded only when both chords were recognized.
                        ' Otherwise code 24 marks an unrecognized chord: the second area's chord
                        ' is flagged whenever it is 0, and the first area's only when it is area
                        ' 1, since every later first area was already checked as the second of the
                        ' previous pair.
                        If colArea1(6) > 0 And colArea2(6) > 0 Then
                            Value = ChordSequence(colArea1(6), colArea2(6), Bar1, Bar2, Beat1, Beat2)
                            If Value > 0 Then NewChordCorrect(LabelIndex1, LabelIndex2, colArea1(6), colArea2(6), colArea1(5), colArea2(5), Value)
                        ElseIf colArea1(5) = 1 And colArea1(6) > 0 And colArea2(6) = 0 Then
                            NewChordCorrect(LabelIndex2, LabelIndex2, colArea2(6), colArea2(6), colArea2(5), colArea2(5), 24)
                        ElseIf colArea1(5) = 1 And colArea1(6) = 0 And colArea2(6) > 0 Then
                            NewChordCorrect(LabelIndex1, LabelIndex1, colArea1(6), colArea1(6), colArea1(5), colArea1(5), 24)
                        ElseIf colArea1(5) = 1 And colArea1(6) = 0 And colArea2(6) = 0 Then
                            NewChordCorrect(LabelIndex1, LabelIndex1, colArea1(6), colArea1(6), colArea1(5), colArea1(5), 24)
                            NewChordCorrect(LabelIndex2, LabelIndex2, colArea2(6), colArea2(6), colArea2(5), colArea2(5), 24)
                        ElseIf colArea2(6) = 0 Then
                            NewChordCorrect(LabelIndex2, LabelIndex2, colArea2(6), colArea2(6), colArea2(5), colArea2(5), 24)
                        End If
                    Else
                        Exit For
                    End If
                End If
                ' The Next adds 1, so the loop resumes at J and each such area is the first of one
                ' pair. When the search ran past the last area, J - 1 is Score.AreaCount and the
                ' loop ends.
                AreaCount = J - 1
            End If
            My.Forms.frmBase.PrgBar.Value = AreaCount
            My.Forms.frmBase.StatusStrip1.Refresh()
        Next AreaCount
        If ViewCorrect = True Then fMessage.ReMake_Message()
        ' Total counts areas with four pitched notes; the StringWord(313) text and green colour
        ' are used only when there are no findings and every area has four.
        For I = 1 To Score.AreaCount
            If CurrentArea(I, "PitchNoteCount") = 4 Then Total = Total + 1
        Next I
        With fMessage
            ' StringWord(312) follows the count when there is more than one finding and
            ' StringWord(311) when there is exactly one; StringWord(309) always leads the label
            ' text.
            If colCorrect.Count > 0 Then
                If colCorrect.Count > 1 Then
                    Temp = .StringWord(310) & colCorrect.Count & .StringWord(312)
                Else
                    Temp = .StringWord(310) & colCorrect.Count & .StringWord(311)
                End If
            ElseIf Total = Score.AreaCount Then
                Temp = .StringWord(313)
                My.Forms.frmBase.lblMessage.ForeColor = Color.Green
            Else
                Temp = ""
            End If
            My.Forms.frmBase.lblMessage.Text = .StringWord(309) & Temp
        End With
        Correct_All = colCorrect.Count
        My.Forms.frmBase.PrgBar.Visible = False
    End Function
    ''' <summary>
    ''' Rechecks the surroundings of Area. Up to five rows with four pitched notes are gathered:
    ''' rows 2 to 4 from Area forward, and rows 1 and 0 from the areas before it. Findings covering
    ''' pairs (1, 2) and (2, 3) are disabled, and the two- and three-area rules and ChordSequence
    ''' are rerun on those pairs, with row 0 or 1 as the previous row. The single-area rules are
    ''' then rerun on row 2 and fMessage.ReMake_Message is called.
    ''' </summary>
    Public Sub Correct_Area(ByVal Area As Integer)
        Dim ChordIndex1 As Integer
        Dim ChordIndex2 As Integer
        Dim PrevCheck(10) As Integer
        ' Rows 0-4 use the same ten-slot layout as Correct_All, in area order. A row that is not
        ' found keeps 0 in slot 5.
        Dim IndexCheck(4, 10) As Integer
        Dim AreaStart As Integer, AreaEnd As Integer
        Dim ColorNum As Short
        Dim I As Integer, J As Integer
        Dim ClassArea1() As Integer
        Dim ClassArea2() As Integer
        Dim Temp As ChordLabel
        Dim CorrectItem As Correct
        Dim colArea1 As Collection
        Dim colArea2 As Collection
        Dim LabelIndex1 As Integer, LabelIndex2 As Integer
        Dim Bar1 As Integer, Bar2 As Integer
        Dim Beat1 As Integer, Beat2 As Integer
        'Check note pitches for 4-pitches notes in areas
        AreaStart = Area
        ' Forward rows: each search starts at the area after the previous row's area.
        For I = 2 To 4
            For AreaEnd = AreaStart To Score.AreaCount
                For J = 1 To 4
                    IndexCheck(I, J) = GetNotePitch(AreaEnd, J, False)
                    IndexCheck(I, J + 6) = GetNotePitch(AreaEnd, J, True)
                Next J
                ' An area with a missing pitch ends the forward search for this row.
                If IndexCheck(I, 1) > 0 And IndexCheck(I, 2) > 0 And IndexCheck(I, 3) > 0 And IndexCheck(I, 4) > 0 Then
                    ' An area that repeats the previous row's pitches and has NoteCount 0 is
                    ' passed over, so each row is an area where a pitch changes or NoteCount is
                    ' nonzero. Row 1 is still all zeros when row 2 is sought, so Area itself is
                    ' taken if it has four pitches.
                    If Not (IndexCheck(I - 1, 1) = IndexCheck(I, 1) And IndexCheck(I - 1, 2) = IndexCheck(I, 2) And _
                            IndexCheck(I - 1, 3) = IndexCheck(I, 3) And IndexCheck(I - 1, 4) = IndexCheck(I, 4) And _
                            CurrentArea(AreaEnd, "NoteCount") = 0) Then
                        Temp = colChordLabel(AreaEnd)
                        IndexCheck(I, 5) = AreaEnd
                        IndexCheck(I, 6) = CheckChord(Temp.ChordIndex, AreaEnd)
                        AreaStart = AreaEnd
                        Exit For
                    End If
                Else
                    Exit For
                End If
            Next AreaEnd
            AreaStart = AreaStart + 1
            ' If this row lacks any of the four pitches, the later forward rows are not sought.
            If IndexCheck(I, 1) = 0 Or IndexCheck(I, 2) = 0 Or IndexCheck(I, 3) = 0 Or IndexCheck(I, 4) = 0 Then Exit For
        Next I
        ' Backward rows start from the area just before Area. PrevCheck holds the pitches of
        ' AreaStart, which stays equal to AreaEnd inside the inner loop.
        AreaStart = Area - 1
        For J = 1 To 4
            PrevCheck(J) = GetNotePitch(AreaStart, J, False)
            PrevCheck(J + 6) = GetNotePitch(AreaStart, J, True)
        Next J
        ' Row 1 is filled first, then row 0, so row 1 is the nearer of the two.
        For I = 1 To 0 Step -1
            For AreaEnd = AreaStart To 1 Step -1
                If PrevCheck(1) > 0 And PrevCheck(2) > 0 And PrevCheck(3) > 0 And PrevCheck(4) > 0 Then
                    ' Areas with NoteCount 0 are passed over, and the row is taken from the
                    ' nearest earlier area whose NoteCount is above 0, using that area's own
                    ' pitches.
                    If CurrentArea(AreaEnd, "NoteCount") > 0 Then
                        For J = 1 To 4
                            IndexCheck(I, J) = PrevCheck(J)
                            IndexCheck(I, J + 6) = PrevCheck(J + 6)
                        Next J
                        Temp = colChordLabel(AreaEnd)
                        IndexCheck(I, 5) = AreaEnd
                        IndexCheck(I, 6) = CheckChord(Temp.ChordIndex, AreaEnd)
                        ' At area 1, AreaStart becomes 0 and then -1, so the next inner loop,
                        ' which would count down from -1 to 1, does not run.
                        If AreaEnd = 1 Then AreaStart = 0
                        AreaStart = AreaStart - 1
                        For J = 1 To 4
                            PrevCheck(J) = GetNotePitch(AreaStart, J, False)
                            PrevCheck(J + 6) = GetNotePitch(AreaStart, J, True)
                        Next J
                        Exit For
                    Else
                        AreaStart = AreaStart - 1
                        For J = 1 To 4
                            PrevCheck(J) = GetNotePitch(AreaStart, J, False)
                            PrevCheck(J + 6) = GetNotePitch(AreaStart, J, True)
                        Next J
                    End If
                Else
                    ' An area with a missing pitch ends the backward search for this row.
                    Exit For
                End If
            Next AreaEnd
            ' If row 1 was not completed, row 0 is not sought.
            If IndexCheck(I, 1) = 0 Or IndexCheck(I, 2) = 0 Or IndexCheck(I, 3) = 0 Or IndexCheck(I, 4) = 0 Then Exit For
        Next I
        ReDim ClassArea1(3)
        ReDim ClassArea2(3)
        ' Pairs (1, 2) and (2, 3) are the two that include row 2, Area's own row. The row before
        ' each pair is loaded into colArea3 for Correct3Area.
        For I = 1 To 2
            ' Clear also empties the collection that the previous Correct3Area call pointed
            ' colArea3 at.
            colArea3.Clear()
            For J = 1 To 10
                colArea3.Add(IndexCheck(I - 1, J))
            Next J
            ClassArea1(I) = IndexCheck(I, 5)
            ClassArea2(I) = IndexCheck(I + 1, 5)
            ' A pair with an unfound row has 0 in slot 5 and is skipped.
            If ClassArea1(I) > 0 And ClassArea2(I) > 0 Then
                For J = 1 To colCorrect.Count
                    CorrectItem = colCorrect(J)
                    ' Disables findings whose check range covers the pair. For a pair of areas 5
                    ' and 9, findings with ranges 5-9 or 3-12 are disabled, but 6-9 is not. New
                    ' findings are then added, and the old ones stay in colCorrect with Enabled
                    ' False.
                    If CorrectItem.CheckArea1 <= ClassArea1(I) And CorrectItem.CheckArea2 >= ClassArea2(I) Then
                        CorrectItem.Enabled = False
                    End If
                Next J
                colArea1 = New Microsoft.VisualBasic.Collection
                colArea2 = New Microsoft.VisualBasic.Collection
                For J = 1 To 10
                    colArea1.Add(IndexCheck(I, J))
                    colArea2.Add(IndexCheck(I + 1, J))
                Next J
                ' Same rule order as Correct_All; Correct3Area ends by pointing colArea3 at
                ' colArea1, which the next pass clears and refills.
                Correct2Area(colArea1, colArea2)
                Correct3Area(colArea1, colArea2)
                ChordIndex1 = IndexCheck(I, 6)
                ChordIndex2 = IndexCheck(I + 1, 6)
                If ChordIndex1 > 0 And ChordIndex2 > 0 Then
                    For J = 1 To colChordLabel.Count
                        Temp = colChordLabel(J)
                        If Temp.Area = ClassArea1(I) Then
                            LabelIndex1 = Temp.Index
                            Bar1 = Temp.Bar
                            Beat1 = Temp.Beat
                        ElseIf Temp.Area = ClassArea2(I) Then
                            LabelIndex2 = Temp.Index
                            Bar2 = Temp.Bar
                            Beat2 = Temp.Beat
                        End If
                    Next J
                    ColorNum = ChordSequence(ChordIndex1, ChordIndex2, Bar1, Bar2, Beat1, Beat2)
                    If ColorNum > 0 Then NewChordCorrect(LabelIndex1, LabelIndex2, ChordIndex1, ChordIndex2, ClassArea1(I), ClassArea2(I), ColorNum)
                End If
            End If
        Next I
        ' Findings whose check range is row 2's area alone, as the single-area rules record them,
        ' are disabled before Correct1Area records them again.
        For I = 1 To colCorrect.Count
            CorrectItem = colCorrect(I)
            If CorrectItem.CheckArea1 = IndexCheck(2, 5) And CorrectItem.CheckArea2 = IndexCheck(2, 5) Then
                CorrectItem.Enabled = False
            End If
        Next I
        colArea1 = New Microsoft.VisualBasic.Collection
        colArea2 = New Microsoft.VisualBasic.Collection
        For J = 1 To 10
            colArea1.Add(IndexCheck(1, J))
            colArea2.Add(IndexCheck(2, J))
        Next J
        ' Row 1 supplies the previous chord for the 21/1021 test in VoiceInterval.
        Correct1Area(colArea1, colArea2)
        fMessage.ReMake_Message()
    End Sub
    ''' <summary>
    ''' Runs every two-area rule on consecutive rows colArea1 and colArea2. The rows are unpacked
    ''' into pitch arrays N1 and N2 and note-index arrays I1 and I2, filled from slot 1 to 4, and
    ''' each rule also gets the areas from slot 5 and the chord indexes from slot 6.
    ''' </summary>
    Private Function Correct2Area(ByVal colArea1 As Microsoft.VisualBasic.Collection, _
    ByVal colArea2 As Microsoft.VisualBasic.Collection) As Short
        Dim N1() As Integer, N2() As Integer, I1() As Integer, I2() As Integer
        Dim I As Integer
        ' Slot 0 of each array stays 0.
        ReDim N1(4)
        ReDim N2(4)
        ReDim I1(4)
        ReDim I2(4)
        For I = 1 To 4
            N1(I) = colArea1(I)
            N2(I) = colArea2(I)
            I1(I) = colArea1(I + 6)
            I2(I) = colArea2(I + 6)
        Next I
        ParallelSequence(colArea1(5), colArea2(5), colArea1(6), colArea2(6), N1, N2, I1, I2)
        ParallelArrived(colArea1(5), colArea2(5), colArea1(6), colArea2(6), N1, N2, I1, I2)
        ' Each voice is checked from its pitch in the first area to its pitch in the second, with
        ' IsCheck False so that forbidden_Interval records code 7 itself.
        For I = 1 To 4
            forbidden_Interval(colArea1(I), colArea2(I), _
            I, colArea1(5), colArea2(5), colArea1(6), colArea2(6), colArea1(I + 6), colArea2(I + 6), False)
        Next I
        Limited79(colArea1(5), colArea2(5), colArea1(6), colArea2(6), N1, N2, I1, I2)
        LimitedNote(colArea1(5), colArea2(5), colArea1(6), colArea2(6), N1, N2, I1, I2)
        DifVoiceHalf(colArea1(5), colArea2(5), colArea1(6), colArea2(6), N1, N2, I1, I2)
        One_Base3(colArea1(5), colArea2(5), colArea1(6), colArea2(6), N1, N2, I1, I2)
        Sequence(colArea1(5), colArea2(5), colArea1(6), colArea2(6), N1, N2, I1, I2)
        ' This spacing form runs only when OverInterval is True, while the single-area
        ' VoiceInterval applies its spacing limits only when OverInterval is False, so exactly one
        ' of the two checks spacing.
        If ScorePlus.OverInterval = True Then _
        VoiceInterval(colArea1(5), colArea2(5), N1, N2, I1, I2)
    End Function
    ''' <summary>
    ''' Three-area rules over colArea3 (the earlier area), colArea1 and colArea2, run only when all
    ''' three chords are recognized; C3, C1 and C2 are their chords. Whether or not they run,
    ''' colArea3 is left pointing at colArea1 for the next pair.
    ''' </summary>
    Private Function Correct3Area(ByVal colArea1 As Microsoft.VisualBasic.Collection, _
    ByVal colArea2 As Microsoft.VisualBasic.Collection) As Short
        ' As strings, the slot-6 values key colChords directly; the numeric comparisons below
        ' convert them back.
        Dim ChordIndex1 As String, ChordIndex2 As String
        Dim ChordIndex3 As String
        Dim C1 As Chord, C2 As Chord, C3 As Chord
        Dim Tonality As Short, Temp As Short
        Dim Bass As Short, I As Integer
        ' colArea3 is empty for the first pair of a Correct_All scan, which skips these rules.
        If colArea3.Count > 0 Then
            If colArea1(6) > 0 And colArea2(6) > 0 And colArea3(6) > 0 Then
                ' Key offset of the middle area, used to reduce all three rows.
                Tonality = Score.Tonality(colArea1(5)) * 7 + Score.IsMinor(colArea1(5)) * 3
                ChordIndex1 = colArea1(6)
                ChordIndex2 = colArea2(6)
                ChordIndex3 = colArea3(6)
                C1 = colChords(ChordIndex1)
                C2 = colChords(ChordIndex2)
                C3 = colChords(ChordIndex3)
                ' Bass takes ChordPos(0) of the earlier chord in inversion 3, otherwise
                ' ChordPos(7).
                If C3.Invert = 3 Then Bass = C3.ChordPos(0) Else Bass = C3.ChordPos(7)
                ' Code 23: after a group 2 or 7 chord with Tensions of 7 or more, and a middle
                ' chord of index 21 (1021 when IsMinor is -1), the voice that held Bass in the
                ' earlier area and sounds C1's ChordPos(1) in the middle area is checked; only the
                ' first such voice is reported.
                If (C3.Group = 2 Or C3.Group = 7) And C3.Tensions >= 7 And ChordIndex1 = 21 - Score.IsMinor(colArea1(5)) * 1000 Then
                    For I = 1 To 4
                        If Bass = (colArea3(I) + 60 - Tonality) Mod 12 And (colArea1(I) + 60 - Tonality) Mod 12 = C1.ChordPos(1) Then
                            ' If the voice kept the same pitch into the middle area, it must then
                            ' fall by exactly one to the next area, for example from 65 to 64; if
                            ' it had moved, it is reported outright.
                            If colArea1(I) = colArea3(I) Then
                                If colArea1(I) - colArea2(I) <> 1 Then
                                    NewClassCorrect(colArea1(I + 6), colArea2(I + 6), 0, 0, I, I, colArea1(5), colArea2(5), colArea1(5), colArea2(5), 23)
                                End If
                            Else
                                NewClassCorrect(colArea1(I + 6), colArea2(I + 6), 0, 0, I, I, colArea1(5), colArea2(5), colArea1(5), colArea2(5), 23)
                            End If
                            Exit For
                        End If
                    Next I
                End If
                ' Code 29: an upper voice on C1's ChordPos(8) in the middle area is reported
                ' unless it held Bass in the earlier area with C3 in inversion 2 and either C2 is
                ' group 4 with Tensions 7 or the voice falls by 1 or 2 to the next area. The check
                ' range runs from the earlier area to the last.
                Temp = C1.ChordPos(8)
                If Temp >= 0 Then
                    For I = 2 To 4
                        If (colArea1(I) + 60 - Tonality) Mod 12 = Temp Then
                            If (colArea3(I) + 60 - Tonality) Mod 12 = Bass And C3.Invert = 2 Then
                                If Not (C2.Group = 4 And C2.Tensions = 7) Then
                                    If Not (colArea1(I) - colArea2(I) <= 2 And colArea1(I) - colArea2(I) > 0) Then
                                        NewClassCorrect(colArea1(I + 6), colArea1(I + 6), 0, 0, I, I, colArea1(5), colArea1(5), colArea3(5), colArea2(5), 29)
                                    End If
                                End If
                            Else
                                NewClassCorrect(colArea1(I + 6), colArea1(I + 6), 0, 0, I, I, colArea1(5), colArea1(5), colArea3(5), colArea2(5), 29)
                            End If
                        End If
                    Next I
                End If
                ' Code 7 across three areas, for voices 2 and 3 only. forbidden_Interval with
                ' IsCheck True returns 1 only in its exception case for the move from the earlier
                ' to the middle area, and that move is then reported unless the voice rises by
                ' exactly one to the next area. The call can still record code 27, which IsCheck
                ' does not gate.
                For I = 2 To 3
                    If (forbidden_Interval(colArea3(I), colArea1(I), I, colArea3(5), colArea1(5), ChordIndex3, ChordIndex1, colArea3(I + 6), colArea1(I + 6), True)) = 1 Then
                        If colArea2(I) - colArea1(I) <> 1 Then
                            NewClassCorrect(colArea3(I + 6), colArea1(I + 6), 0, 0, I, 0, colArea1(5), colArea2(5), colArea1(5), colArea2(5), 7)
                        End If
                    End If
                Next I
            End If
        End If
        ' Assigned by reference: colArea3 and colArea1 become the same collection.
        colArea3 = colArea1
    End Function
    Private Function Correct1Area(ByVal colArea As Microsoft.VisualBasic.Collection) As Short
        ' The single-area rules for colArea, as the two-argument form applies them. The previous
        ' chord is that of colArea3, the area before colArea in Correct_All; at the first pair
        ' there is none, and a row of zeros gives chord index 0.
        If colArea3.Count > 0 Then Return Correct1Area(colArea3, colArea)
        ' ChordIndex1 feeds only the 21/1021 test in VoiceInterval, which 0 never meets, so the
        ' rules behave as if there were no earlier chord.
        Dim colNone As New Microsoft.VisualBasic.Collection
        Dim I As Integer
        For I = 1 To 10
            colNone.Add(0)
        Next I
        Return Correct1Area(colNone, colArea)
    End Function
    ''' <summary>
    ''' Single-area rules for colArea2. colArea1 is read only for its chord index in slot 6.
    ''' </summary>
    Private Function Correct1Area(ByVal colArea1 As Microsoft.VisualBasic.Collection, _
    ByVal colArea2 As Microsoft.VisualBasic.Collection) As Short
        Dim N(4) As Integer, I1(4) As Integer
        Dim I As Integer
        For I = 1 To 4
            N(I) = colArea2(I)
            I1(I) = colArea2(I + 6)
        Next I
        ' These four rules only record findings and share no state, so their order only sets the
        ' order of findings in colCorrect.
        Note11Over(N, I1, colArea2(5))
        UpSideDown(N, I1, colArea2(5))
        VoiceInterval(colArea2(5), N, I1, colArea1(6), colArea2(6))
        HalfCadence(colArea2(6), colArea2(5))
    End Function
    ''' <summary>
    ''' Checks every pair of voices I &lt; J moving between two recognized chords, and records at
    ''' most one finding per pair. Code 1 is used when both areas have the pair a multiple of 12
    ''' apart and one area has them on the same pitch, and code 3 when both areas have them a
    ''' multiple of 12 apart otherwise. Code 2 is used when their positions differ by 4 modulo 7 in
    ''' both areas and their pitches differ by 7 modulo 12 in the second.
    ''' </summary>
    Private Function ParallelSequence(ByVal Area1 As Integer, ByVal Area2 As Integer, _
    ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer, ByVal cN() As Integer, ByVal nN() As Integer, _
    ByVal Index1() As Integer, ByVal Index2() As Integer) As Short
        Dim Chord1 As Chord, Chord2 As Chord
        Dim I As Integer
        Dim CorrectNum As Short
        Dim Pos1 As Short, Pos2 As Short, Pos3 As Short, Pos4 As Short
        Dim J As Integer
        If ChordIndex1 > 0 And ChordIndex2 > 0 Then
            Chord1 = colChords(CStr(ChordIndex1))
            Chord2 = colChords(CStr(ChordIndex2))
            For I = 1 To 4
                For J = I + 1 To 4
                    ' Positions come from cNote.Position for the note indexes, separately from the
                    ' pitch numbers in cN and nN.
                    Pos1 = cNote.Position(Index1(I))
                    Pos2 = cNote.Position(Index1(J))
                    Pos3 = cNote.Position(Index2(I))
                    Pos4 = cNote.Position(Index2(J))
                    CorrectNum = 0
                    If I < 3 And J > 2 Then
                        Pos2 = Pos2 - 18
                        Pos4 = Pos4 - 18
                    End If
                    ' Only pairs in which both voices change pitch are checked.
                    If cN(I) <> nN(I) And cN(J) <> nN(J) Then
                        ' Example: voices at 48 and 60 moving to 50 and 62 are 12 apart twice and
                        ' give code 3; moving instead to 55 and 55 gives code 1, since they meet
                        ' on one pitch.
                        If (cN(I) = cN(J) Or nN(I) = nN(J)) And System.Math.Abs(cN(I) - cN(J)) Mod 12 = 0 And _
                        System.Math.Abs(nN(I) - nN(J)) Mod 12 = 0 Then
                            CorrectNum = 1
                        ElseIf System.Math.Abs(cN(I) - cN(J)) Mod 12 = 0 And System.Math.Abs(nN(I) - nN(J)) Mod 12 = 0 Then
                            CorrectNum = 3
                        ElseIf System.Math.Abs(Pos1 - Pos2) Mod 7 = 4 Then
                            If System.Math.Abs(nN(I) - nN(J)) Mod 12 = 7 And System.Math.Abs(Pos3 - Pos4) Mod 7 = 4 Then
                                ' Exempt: chord 5 to chord 2 with voice 1 falling and voice 3
                                ' rising, while voices 2 and 4 share a pitch modulo 12.
                                If Not (Chord1.Index = 5 And Chord2.Index = 2 And I = 1 And J = 3 And _
                                cN(I) > nN(I) And cN(J) < nN(J) And cN(2) Mod 12 = cN(4) Mod 12) Then CorrectNum = 2
                            End If
                        End If
                    End If
                    If CorrectNum > 0 Then NewClassCorrect(Index1(I), Index2(I), Index1(J), Index2(J), I, J, Area1, Area2, Area1, Area2, CorrectNum)
                Next J
            Next I
        End If
    End Function
    ''' <summary>
    ''' Rules on the outer voices 1 and 4 moving in the same direction (codes 5, 6 and 20), on
    ''' adjacent voices meeting on one pitch (code 4), and on the bass under some inverted seventh
    ''' chords (code 36). Chord data is read only when both chords are recognized; otherwise bGr1,
    ''' bGr2, Inv2, P1 and Temp2 stay 0, which switches off codes 4 and 20.
    ''' </summary>
    Private Function ParallelArrived(ByVal Area1 As Integer, ByVal Area2 As Integer, _
    ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer, ByVal cN() As Integer, ByVal nN() As Integer, _
    ByVal Index1() As Integer, ByVal Index2() As Integer) As Short
        Dim Chord1 As Chord, Chord2 As Chord
        Dim bGr1 As Short, bGr2 As Short
        Dim Inv2 As Short
        Dim Tonality As Short = Score.Tonality(Area1) * 7 + Score.IsMinor(Area1) * 3
        Dim Temp2 As Short
        Dim CorrectNum As Short
        Dim I As Integer
        Dim P1 As Short, P2 As Short
        If ChordIndex1 > 0 And ChordIndex2 > 0 Then
            Chord1 = colChords(CStr(ChordIndex1))
            Chord2 = colChords(CStr(ChordIndex2))
            bGr1 = Chord1.Group
            With Chord2
                bGr2 = .Group
                Inv2 = .Invert
                ' For a second chord with Tensions 9: in root position, P1 and P2 are set for the
                ' code-20 test; in inversion 2, Temp2 marks voice 4 sounding ChordPos(2), which
                ' exempts code 5.
                If .Tensions = 9 Then
                    Select Case Inv2
                        Case 0
                            ' With IsMinor and Minor both 0, P1 is 2 and P2 is 1.
                            P1 = 2 + Score.IsMinor(Area2) + .Minor
                            P2 = 1 - Score.IsMinor(Area2) + .Minor
                        Case 2
                            If ((nN(4) + 60 - Tonality) Mod 12) = .ChordPos(2) Then
                                Temp2 = 1
                            End If
                    End Select
                End If
            End With
        End If
        ' Both outer voices move up, or both move down.
        If (nN(1) - cN(1) > 0 And nN(4) - cN(4) > 0) Or (nN(1) - cN(1) < 0 And nN(4) - cN(4) < 0) Then
            ' Only when voice 4 moves by more than 2. Code 6 is used when they arrive a multiple
            ' of 12 apart on different pitches after not being so, and code 5 when they arrive 7
            ' apart modulo 12 after not being so. Example: voice 1 from 48 to 52 and voice 4 from
            ' 67 to 76 end 24 apart after 19, giving code 6.
            If System.Math.Abs(nN(4) - cN(4)) > 2 Then
                If (nN(1) <> nN(4) And System.Math.Abs(cN(1) - cN(4)) Mod 12 <> 0) And _
                System.Math.Abs(nN(1) - nN(4)) Mod 12 = 0 Then
                    CorrectNum = 6
                ElseIf (System.Math.Abs(cN(1) - cN(4)) Mod 12 <> 7 And System.Math.Abs(nN(1) - nN(4)) Mod 12 = 7) Then
                    If Temp2 = 0 Then CorrectNum = 5
                End If
            End If
            ' Code 20 overrides 5 or 6. When voices 1 and 4 end P1 apart modulo 12, voice 4 must
            ' have moved by exactly P1 for group 5, or by exactly -P2 for group 7; with P1 2 and
            ' P2 1, that is a rise of 2 or a fall of 1.
            If P1 > 0 Then
                If (nN(4) - nN(1)) Mod 12 = P1 Then
                    Select Case bGr2
                        Case 5
                            If (nN(4) - cN(4)) <> P1 Then CorrectNum = 20
                        Case 7
                            If (nN(4) - cN(4)) <> -P2 Then CorrectNum = 20
                    End Select
                End If
            End If
        End If
        ' At most one finding for the outer voices, with the last code set.
        If CorrectNum > 0 Then NewClassCorrect(Index1(1), Index2(1), Index1(4), Index2(4), 1, 4, Area1, Area2, Area1, Area2, CorrectNum)
        ' Code 4: adjacent voices not already a multiple of 12 apart, on different pitches, that
        ' move in the same direction onto one pitch with both chords recognized. Exempt: voices 1
        ' and 2 going from group 5 to group 1 where voice 1 rises 5 and voice 2 rises 1.
        For I = 1 To 3
            If Not System.Math.Abs(cN(I) - cN(I + 1)) Mod 12 = 0 Then
                If (nN(I + 1) - cN(I + 1) > 0 And nN(I) - cN(I) > 0 Or nN(I + 1) - cN(I + 1) < 0 And nN(I) - cN(I) < 0) And cN(I) <> cN(I + 1) Then
                    If nN(I) = nN(I + 1) And bGr1 > 0 And bGr2 > 0 Then
                        If Not (I = 1 And bGr1 = 5 And bGr2 = 1 And nN(1) - cN(1) = 5 And nN(2) - cN(2) = 1) Then
                            NewClassCorrect(Index1(I), Index2(I), Index1(I + 1), Index2(I + 1), I, I + 1, Area1, Area2, Area1, Area2, 4)
                        End If
                    End If
                End If
            End If
        Next I
        ' Code 36: a second chord with Tensions 7 in inversion 2 (groups 2, 4 and 7) with an upper
        ' voice 5 above voice 1 modulo 12, or in inversion 3 (group 7) with one 2 above, needs
        ' voice 1 to keep its pitch class or rise by one. For example, 48 to 49 gives (48 - 49)
        ' Mod 12 = -1 and passes.
        CorrectNum = 0
        If ChordIndex1 > 0 And ChordIndex2 > 0 Then
            Chord1 = colChords(CStr(ChordIndex1))
            Chord2 = colChords(CStr(ChordIndex2))
            If Chord2.Tensions = 7 Then
                If Inv2 = 2 Then
                    Select Case bGr2
                        Case 2, 4, 7
                            For I = 2 To 4
                                If (nN(I) - nN(1)) Mod 12 = 5 Then
                                    CorrectNum = 1
                                    Exit For
                                End If
                            Next I
                    End Select
                ElseIf Inv2 = 3 And bGr2 = 7 Then
                    For I = 2 To 4
                        If (nN(I) - nN(1)) Mod 12 = 2 Then
                            CorrectNum = 1
                            Exit For
                        End If
                    Next I
                End If
            End If
            If CorrectNum > 0 Then
                If Not ((cN(1) - nN(1)) Mod 12 = 0 Or (cN(1) - nN(1)) Mod 12 = -1) Then _
                NewClassCorrect(Index1(1), Index2(1), 0, 0, 1, 1, Area1, Area2, Area1, Area2, 36)
            End If
        End If
    End Function
    Private Function DifVoiceHalf(ByVal Area1 As Integer, ByVal Area2 As Integer, _
    ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer, ByVal cN() As Integer, ByVal nN() As Integer, _
    ByVal Index1() As Integer, ByVal Index2() As Integer) As Short
        Dim Chord1 As Chord, Chord2 As Chord
        Dim Tonality As Short
        Dim I As Integer, J As Integer
        Dim Group As String
        If ChordIndex1 > 0 And ChordIndex2 > 0 Then
            Chord1 = colChords(CStr(ChordIndex1))
            Chord2 = colChords(CStr(ChordIndex2))
            Tonality = Score.Tonality(Area1) * 7 + Score.IsMinor(Area1) * 3
            ' The whole check is skipped when the second chord has Tensions 9, Minor set or an
            ' index above 1000, and ChordPos(1) below 0, or when the first chord is group 12; And
            ' binds tighter than Or here.
            If Not ((Chord2.Tensions = 9 And (Chord2.Minor Or ChordIndex2 > 1000)) And _
            Chord2.ChordPos(1) < 0 Or Chord1.Group = 12) Then
                For I = 1 To 4
                    For J = 1 To 4
                        If I <> J Then
                            If ((cN(I) + 60 - Tonality) Mod 12 = 8 And (nN(J) + 60 - Tonality) Mod 12 = 9) Or _
                            ((cN(I) + 60 - Tonality) Mod 12 = 9 And (nN(J) + 60 - Tonality) Mod 12 = 8) Then
                                If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                    NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                End If
                            End If
                            If ((cN(I) + 60 - Tonality) Mod 12 = 3 And (nN(J) + 60 - Tonality) Mod 12 = 4) Or _
                            ((cN(I) + 60 - Tonality) Mod 12 = 4 And (nN(J) + 60 - Tonality) Mod 12 = 3) Then
                                If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                    NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                End If
                            End If
                            ' Group is a String, so the cases compare the group after conversion.
                            Group = Chord2.Group
                            Select Case Group
                                Case 7
                                    If (cN(I) + 60 - Tonality) Mod 12 = 5 And (nN(J) + 60 - Tonality) Mod 12 = 6 Then
                                        If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                            NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                        End If
                                    End If
                                    If (cN(I) + 60 - Tonality) Mod 12 = 4 And (nN(J) + 60 - Tonality) Mod 12 = 3 Then
                                        If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                            NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                        End If
                                    End If
                                Case 8
                                    If (cN(I) + 60 - Tonality) Mod 12 = 0 And (nN(J) + 60 - Tonality) Mod 12 = 1 Then
                                        If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                            NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                        End If
                                    End If
                                    If (cN(I) + 60 - Tonality) Mod 12 = 11 And (nN(J) + 60 - Tonality) Mod 12 = 10 Then
                                        If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                            NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                        End If
                                    End If
                                Case 9
                                    If (cN(I) + 60 - Tonality) Mod 12 = 11 And (nN(J) + 60 - Tonality) Mod 12 = 10 Then
                                        If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                            NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                        End If
                                    End If
                                    If (cN(I) + 60 - Tonality) Mod 12 = 2 And (nN(J) + 60 - Tonality) Mod 12 = 1 Then
                                        If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                            NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                        End If
                                    End If
                                Case 10
                                    If (cN(I) + 60 - Tonality) Mod 12 = 7 And (nN(J) + 60 - Tonality) Mod 12 = 8 Then
                                        If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                            NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                        End If
                                    End If
                                    If (cN(I) + 60 - Tonality) Mod 12 = 2 And (nN(J) + 60 - Tonality) Mod 12 = 1 Then
                                        If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                            NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                        End If
                                    End If
                                    If (cN(I) + 60 - Tonality) Mod 12 = 5 And (nN(J) + 60 - Tonality) Mod 12 = 4 Then
                                        If Not (Math.Abs(cN(I) - nN(I)) = 1 Or Math.Abs(cN(J) - nN(J)) = 1) Then
                                            NewClassCorrect(Index1(I), Index2(J), 0, 0, I, J, Area1, Area2, Area1, Area2, 30)
                                        End If
                                    End If
                            End Select
                        End If
                    Next J
                Next I
            End If
        End If
    End Function
    ''' <summary>
    ''' Tests one voice's step from pN to cN using pitch differences together with differences of
    ''' cNote.Position: 8 over 4, 3 over 1 and 6 over 3 set CorrectNum, and with IsCheck False any
    ''' of them records code 7. Returns 1 only for the 3-over-1 step in its exception case,
    ''' otherwise 0; Correct3Area calls it with IsCheck True only to read that return. Only rising
    ''' steps match, since every tested difference is positive.
    ''' </summary>
    Private Function forbidden_Interval(ByVal pN As Short, ByVal cN As Short, ByVal Voice As Short, _
    ByVal Area1 As Integer, ByVal Area2 As Integer, ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer, _
    ByVal Index1 As Integer, ByVal Index2 As Integer, ByVal IsCheck As Boolean) As Short
        Dim Pitch1 As Short, Pitch2 As Short
        Dim Tonality As Short
        Dim CorrectNum As Short
        Dim Chord1 As Chord, Chord2 As Chord
        Pitch1 = cNote.Position(Index1)
        Pitch2 = cNote.Position(Index2)
        Tonality = Score.Tonality(Area1) * 7 + Score.IsMinor(Area1) * 3
        If ChordIndex1 > 0 And ChordIndex2 > 0 Then
            Chord1 = colChords(CStr(ChordIndex1))
            Chord2 = colChords(CStr(ChordIndex2))
            ' Example: 60 to 68 with positions 10 to 14 is 8 over 4 and sets CorrectNum to 5. The
            ' value only signals a match, because the finding always uses code 7.
            If (cN - pN) = 8 And (Pitch2 - Pitch1) = 4 Then
                CorrectNum = 5
            ElseIf (cN - pN) = 3 And (Pitch2 - Pitch1) = 1 Then
                ' Exception: from chord 1001 or 1005 to a group 7 chord with Tensions 7 or 9, in
                ' voice 2 or 3, nothing is recorded and 1 is returned at once, skipping the
                ' code-27 check.
                If (ChordIndex1 = 1001 Or ChordIndex1 = 1005) And Chord2.Group = 7 And (Chord2.Tensions = 7 Or Chord2.Tensions = 9) And (Voice > 1 And Voice < 4) Then
                    forbidden_Interval = 1
                    Exit Function
                Else
                    CorrectNum = 2
                End If
            ElseIf (cN - pN) = 6 And (Pitch2 - Pitch1) = 3 Then
                CorrectNum = 4
            End If
            If IsCheck = False And CorrectNum > 0 Then NewClassCorrect(Index1, Index2, 0, 0, Voice, 0, Area1, Area2, Area1, Area2, 7)
            ' Code 27 is checked whatever IsCheck is: from chord 5 to 4 or 31, a note whose
            ' cNote.Voice is 3 and whose key-relative pitch is 4, rising by 7.
            If ChordIndex1 = 5 And (ChordIndex2 = 4 Or ChordIndex2 = 31) Then
                If cNote.Voice(Index1) = 3 And ((pN + 60 - Tonality) Mod 12 = 4 And (cN - pN) = 7) Then
                    NewClassCorrect(Index1, Index2, 0, 0, Voice, 0, Area1, Area2, Area1, Area2, 27)
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Code 11: reports when two or more voices in Area sit at 11 relative to the key. The finding
    ''' names the two lowest-numbered such voices, and any third is ignored.
    ''' </summary>
    Private Function Note11Over(ByVal cN() As Integer, ByVal index1() As Integer, ByVal Area As Integer) As Short
        Dim Section As Short, ClassSection As Short, SectionIndex As Short
        Dim Tonality As Short = Score.Tonality(Area) * 7 + Score.IsMinor(Area) * 3
        Dim P(4) As Short
        Dim SectionArray(1) As Short
        P(1) = (cN(1) + 60 - Tonality) Mod 12
        P(2) = (cN(2) + 60 - Tonality) Mod 12
        P(3) = (cN(3) + 60 - Tonality) Mod 12
        P(4) = (cN(4) + 60 - Tonality) Mod 12
        For SectionIndex = 1 To 4
            If P(SectionIndex) = 11 Then
                Section = Section + 1
                SectionArray(ClassSection) = SectionIndex
                ClassSection = ClassSection + 1
                If ClassSection > 1 Then Exit For
            End If
        Next SectionIndex
        If Section > 1 Then _
        NewClassCorrect(index1(SectionArray(0)), 0, index1(SectionArray(1)), 0, SectionArray(0), SectionArray(1), Area, Area, Area, Area, 11)
    End Function
    ''' <summary>
    ''' Spacing between adjacent voices across a pair, used when OverInterval is True. A gap in the
    ''' first area above the hard limit (22 for voices 1-2, 15 for the others) gives code 8, 9 or 10
    ''' at once. A gap above the softer limit (19, or 12) gives code 31 only if the second area is
    ''' also wider than that limit or its lower voice is 0. Example: voices 1 and 2 at 40 and 61 are
    ''' 21 apart, so code 31 follows only if they are still more than 19 apart next.
    ''' </summary>
    Private Function VoiceInterval(ByVal Area1 As Integer, ByVal Area2 As Integer, ByVal pN() As Integer, ByVal cN() As Integer, _
    ByVal Index1() As Integer, ByVal Index2() As Integer) As Short
        If pN(2) - pN(1) > 22 Then
            NewClassCorrect(Index1(1), 0, Index1(2), 0, 1, 2, Area1, Area1, Area1, Area2, 8)
        ElseIf pN(2) - pN(1) > 19 Then
            If cN(2) - cN(1) > 19 Or cN(1) = 0 Then _
            NewClassCorrect(Index1(1), Index2(1), Index1(2), Index2(2), 1, 2, Area1, Area2, Area1, Area2, 31)
        End If
        If pN(3) - pN(2) > 15 Then
            NewClassCorrect(Index1(2), 0, Index1(3), 0, 2, 3, Area1, Area1, Area1, Area2, 9)
        ElseIf pN(3) - pN(2) > 12 Then
            If cN(3) - cN(2) > 12 Or cN(2) = 0 Then _
            NewClassCorrect(Index1(2), Index2(2), Index1(3), Index2(3), 2, 3, Area1, Area2, Area1, Area2, 31)
        End If
        If pN(4) - pN(3) > 15 Then
            NewClassCorrect(Index1(3), 0, Index1(4), 0, 3, 4, Area1, Area1, Area1, Area2, 10)
        ElseIf pN(4) - pN(3) > 12 Then
            If cN(4) - cN(3) > 12 Or cN(3) = 0 Then _
            NewClassCorrect(Index1(3), Index2(3), Index1(4), Index2(4), 3, 4, Area1, Area2, Area1, Area2, 31)
        End If
    End Function
    ''' <summary>
    ''' Spacing limits for one area when OverInterval is False, plus code 35 whatever OverInterval
    ''' is; nothing is checked without a recognized chord.
    ''' </summary>
    Private Function VoiceInterval(ByVal Area As Integer, ByVal cN() As Integer, ByVal Index1() As Integer, _
    ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer) As Short
        Dim Chord As Chord
        Dim I As Integer
        Dim Tonality As Short
        If ChordIndex2 > 0 Then
            Chord = colChords(CStr(ChordIndex2))
            If Not ScorePlus.OverInterval Then
                If (cN(2) - cN(1) > 19) Then
                    ' After chord 21 or 1021, a root-position group 5 chord with Tensions up to 7
                    ' allows voices 1 and 2 to be up to 24 apart and reports code 31 beyond that;
                    ' any other case reports code 8 above 19. Example: 45 and 70 are 25 apart,
                    ' giving code 31.
                    If (ChordIndex1 = 21 Or ChordIndex1 = 1021) Then
                        If Chord.Group = 5 And Chord.Invert = 0 And Chord.Tensions <= 7 Then
                            If cN(2) - cN(1) > 24 Then
                                NewClassCorrect(Index1(1), 0, Index1(2), 0, 1, 2, Area, Area, Area, Area, 31)
                            End If
                        Else
                            NewClassCorrect(Index1(1), 0, Index1(2), 0, 1, 2, Area, Area, Area, Area, 8)
                        End If
                    Else
                        NewClassCorrect(Index1(1), 0, Index1(2), 0, 1, 2, Area, Area, Area, Area, 8)
                    End If
                End If
                ' Voices 2-3 and 3-4 may be at most 12 apart.
                If cN(3) - cN(2) > 12 Then
                    NewClassCorrect(Index1(2), 0, Index1(3), 0, 2, 3, Area, Area, Area, Area, 9)
                End If
                If cN(4) - cN(3) > 12 Then
                    NewClassCorrect(Index1(3), 0, Index1(4), 0, 3, 4, Area, Area, Area, Area, 10)
                End If
            End If
            Tonality = Score.Tonality(Area) * 7 + Score.IsMinor(Area) * 3
            ' Code 35: for a group 7 chord not in inversion 2 whose ChordPos(5) is 8, each
            ' adjacent pair is reported where the upper voice sounds that pitch and lies exactly 2
            ' above the lower voice.
            If Chord.Group = 7 And Not Chord.Invert = 2 And Chord.ChordPos(5) = 8 Then
                For I = 1 To 3
                    If cN(I + 1) - cN(I) = 2 And (cN(I + 1) + 60 - Tonality) Mod 12 = Chord.ChordPos(5) Then
                        NewClassCorrect(Index1(I), 0, Index1(I + 1), 0, I, I + 1, Area, Area, Area, Area, 35)
                    End If
                Next I
            End If
        End If
    End Function
    ''' <summary>
    ''' Code 12 when voice 3 is below voice 2.
    ''' </summary>
    Private Function UpSideDown(ByVal cN() As Integer, ByVal index1() As Integer, ByVal Area As Integer) As Short
        If cN(3) - cN(2) < 0 Then _
        NewClassCorrect(index1(2), 0, index1(3), 0, 2, 3, Area, Area, Area, Area, 12)
    End Function
    ''' <summary>
    ''' Code 114, a chord finding, when the label at position Area is marked HalfCadence and the
    ''' chord is not 4 (1004 when IsMinor is -1); a 0 chord index is reported as well.
    ''' </summary>
    Private Function HalfCadence(ByVal ChordIndex As Integer, ByVal Area As Integer) As Short
        Dim AreaLabel As ChordLabel
        AreaLabel = colChordLabel(Area)
        If AreaLabel.HalfCadence Then
            If ChordIndex <> 4 - 1000 * Score.IsMinor(Area) Then
                NewChordCorrect(AreaLabel.Index, AreaLabel.Index, ChordIndex, ChordIndex, Area, Area, 114)
            End If
        End If
    End Function
    ''' <summary>
    ''' Resolution rules for seventh and ninth chords. Tonality holds the key offset of Area2, and
    ''' it is applied to both areas.
    ''' </summary>
    Private Function Limited79(ByVal Area1 As Integer, ByVal Area2 As Integer, _
    ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer, ByVal cN() As Integer, ByVal nN() As Integer, _
    ByVal Index1() As Integer, ByVal Index2() As Integer) As Short
        Dim Tonality As Short, Pitch2 As Short, Pitch3 As Short, Pitch4 As Short
        Dim Pitch5 As Short, Pitch6 As Short
        Dim Ch1 As Chord, Ch2 As Chord
        Dim Pitch() As Short
        Dim Voice1 As Short, Voice2 As Short, Voice3 As Short
        Dim IsCheck2 As Boolean, IsCheck3 As Boolean
        Dim Voice As Integer
        Dim Tension As Short
        Dim Group As String
        Dim Pos As Integer
        ' The first block checks how tones of the first chord move on; the two blocks after it
        ' check tones of the second chord.
        If ChordIndex1 > 0 And ChordIndex2 > 0 Then
            Tonality = (Score.Tonality(Area2) * 7 + Score.IsMinor(Area2) * 3)
            Ch1 = colChords(CStr(ChordIndex1))
            Ch2 = colChords(CStr(ChordIndex2))
            ReDim Pitch(3)
            ' First chord with Tensions of 7 or more: Pitch6 is ChordPos(7) except in inversion 3,
            ' where it is ChordPos(0), and Pitch5 is ChordPos(3) except in inversion 1, where it
            ' is ChordPos(0).
            If Ch1.Tensions >= 7 Then
                Select Case Ch1.Invert
                    Case 1
                        Pitch5 = Ch1.ChordPos(0)
                        Pitch6 = Ch1.ChordPos(7)
                    Case 3
                        Pitch5 = Ch1.ChordPos(3)
                        Pitch6 = Ch1.ChordPos(0)
                    Case Else
                        Pitch5 = Ch1.ChordPos(3)
                        Pitch6 = Ch1.ChordPos(7)
                End Select
                Pitch2 = Ch1.ChordPos(2)
                Pitch3 = Ch1.ChordPos(1)
                ' Sorts the first area's voices by pitch: Voice3, Voice2 and Voice1 keep the last
                ' voice on Pitch2, Pitch5 and Pitch3, and every voice on Pitch6 is listed in
                ' Pitch. A voice matching several of these goes to the first test in the order
                ' Pitch2, Pitch6, Pitch5, Pitch3.
                For Voice = 1 To 4
                    Pos = (cN(Voice) + 60 - Tonality) Mod 12
                    If Pos = Pitch2 Then
                        Voice3 = Voice
                    ElseIf Pos = Pitch6 Then
                        Pitch(Tension) = Voice
                        Tension = Tension + 1
                    ElseIf Pos = Pitch5 Then
                        Voice2 = Voice
                    ElseIf Pos = Pitch3 Then
                        Voice1 = Voice
                    End If
                Next
                ' Two voices on Pitch6 give code 13, except in inversion 2 with ChordPos(1) below
                ' 0. There, groups 5 and 7 to 10 get code 22 unless one of the two falls by 0 to 2
                ' while the other rises by 2 to 5; for example, one holding and the other rising 3
                ' passes.
                If Tension > 1 Then
                    If Not (Ch1.Invert = 2 And Ch1.ChordPos(1) < 0) Then
                        NewClassCorrect(Index1(Pitch(0)), 0, Index1(Pitch(1)), 0, Pitch(0), Pitch(1), Area1, Area1, Area1, Area2, 13)
                    Else
                        Group = Ch1.Group
                        Select Case Group
                            Case 5, 7, 8, 9, 10
                                If Not ((((nN(Pitch(0)) - cN(Pitch(0))) >= -2 And (nN(Pitch(0)) - cN(Pitch(0))) <= 0 And _
                                (nN(Pitch(1)) - cN(Pitch(1))) > 1 And (nN(Pitch(1)) - cN(Pitch(1))) <= 5) Or _
                                ((nN(Pitch(0)) - cN(Pitch(0))) > 1 And (nN(Pitch(0)) - cN(Pitch(0))) <= 5 And _
                                (nN(Pitch(1)) - cN(Pitch(1))) >= -2 And (nN(Pitch(1)) - cN(Pitch(1))) <= 0))) Then
                                    NewClassCorrect(Index1(Pitch(0)), Index2(Pitch(0)), Index1(Pitch(1)), Index2(Pitch(1)), Pitch(0), Pitch(1), Area1, Area2, Area1, Area2, 22)
                                End If
                        End Select
                    End If
                Else
                    ' At most one voice on Pitch6: IsCheck2 exempts that voice from code 18, and
                    ' IsCheck3 exempts the Pitch2 voice from code 17, according to the group rules
                    ' below.
                    Group = Ch1.Group
                    Select Case Group
                        Case 2, 4
                            ' Groups 2 and 4: exempt when moving to group 5 or 7 with the Pitch6
                            ' voice held.
                            If ((Ch2.Group = 7 Or Ch2.Group = 5) And (nN(Pitch(0)) - cN(Pitch(0))) = 0) Then IsCheck2 = True
                        Case 5, 8, 9, 10
                            ' Groups 5 and 8 to 10 in inversion 2: exempt when the Pitch5 voice
                            ' lies above the Pitch6 voice and the Pitch6 voice rises by 1 or 2.
                            If Ch1.Invert = 2 And cN(Voice2) > cN(Pitch(0)) And _
                            ((nN(Pitch(0)) - cN(Pitch(0))) = 2 Or (nN(Pitch(0)) - cN(Pitch(0))) = 1) Then IsCheck2 = True
                        Case 7
                            If Ch1.Invert = 2 And cN(Voice2) > cN(Pitch(0)) And _
                            ((nN(Pitch(0)) - cN(Pitch(0))) = 2 Or (nN(Pitch(0)) - cN(Pitch(0))) = 1) Then IsCheck2 = True
                            ' Moving to chord 21 (1021 when IsMinor is -1), a held Pitch6 voice is
                            ' exempt, and so is a Pitch2 voice that holds or rises by 1.
                            If ChordIndex2 = 21 - (Score.IsMinor(Area1) * 1000) Then
                                If (nN(Pitch(0)) - cN(Pitch(0))) = 0 Then IsCheck2 = True
                                If Voice3 > 0 And ((nN(Voice3) - cN(Voice3)) = 0 Or (nN(Voice3) - cN(Voice3)) = 1) Then IsCheck3 = True
                            End If
                        ' Group 13 is exempt only with Pitch3 in voice 4 and Pitch5 in voice 3,
                        ' moving to a group 5 chord in inversion 2 with ChordPos(1) below 0, and
                        ' with the Pitch6 voice rising by 2.
                        Case 13
                            If Voice1 = 4 And Voice2 = 3 And Ch2.Group = 5 And Ch2.Invert = 2 And Ch2.ChordPos(1) < 0 And _
                            (nN(Pitch(0)) - cN(Pitch(0))) = 2 Then IsCheck2 = True
                    End Select
                    ' A second chord of group 8 to 10 exempts both.
                    If Ch2.Group > 7 And Ch2.Group <= 10 Then
                        IsCheck2 = True
                        IsCheck3 = True
                    End If
                    If Not IsCheck2 Then
                        ' Otherwise the Pitch6 voice must fall by 1 or 2, else code 18.
                        If Not ((((nN(Pitch(0)) - cN(Pitch(0))) >= -2 And (nN(Pitch(0)) - cN(Pitch(0))) < 0))) Then
                            NewClassCorrect(Index1(Pitch(0)), Index2(Pitch(0)), 0, 0, Pitch(0), Pitch(0), Area1, Area2, Area1, Area2, 18)
                        End If
                    End If
                    If Voice3 > 0 And Not IsCheck3 Then
                        ' The Pitch2 voice must move by -2 to +1, else code 17; for example, a
                        ' rise of 2 is reported.
                        If Not ((((nN(Voice3) - cN(Voice3)) >= -2 And (nN(Voice3) - cN(Voice3)) < 2))) Then
                            NewClassCorrect(Index1(Voice3), Index2(Voice3), 0, 0, Voice3, Voice3, Area1, Area2, Area1, Area2, 17)
                        End If
                    End If
                End If
            End If
            ' Code 19: for a second chord of group 2 or 4 with Tensions 7, a voice sounding Pitch4
            ' in the second area must have held the same pitch, or, in voice 1 or 4, moved by a
            ' multiple of 12. The first voice reported ends the check.
            If Ch2.Tensions = 7 And (Ch2.Group = 2 Or Ch2.Group = 4) Then
                If Ch2.Invert = 3 Then Pitch4 = Ch2.ChordPos(0) Else Pitch4 = Ch2.ChordPos(7)
                For Voice = 1 To 4
                    If (nN(Voice) + 60 - Tonality) Mod 12 = Pitch4 Then
                        If Not (nN(Voice) = cN(Voice)) Then
                            If Not ((System.Math.Abs(nN(Voice) - cN(Voice))) Mod 12 = 0 And (Voice = 1 Or Voice = 4)) Then
                                NewClassCorrect(Index1(Voice), Index2(Voice), 0, 0, Voice, Voice, Area1, Area2, Area1, Area2, 19)
                                Exit For
                            End If
                        End If
                    End If
                Next Voice
            End If
            ' Ninth chord in the second area: the voices are sorted again by their second-area
            ' pitches, with Voice3 cleared first so a second voice on Pitch2 can be detected.
            If Ch2.Tensions = 9 Then
                Pitch2 = Ch2.ChordPos(2)
                Pitch3 = Ch2.ChordPos(1)
                Pos = Ch2.Invert
                If Pos = 1 Then Pitch5 = Ch2.ChordPos(0) Else Pitch5 = Ch2.ChordPos(3)
                Voice3 = 0
                For Voice = 1 To 4
                    Pos = (nN(Voice) + 60 - Tonality) Mod 12
                    If Pos = Pitch2 Then
                        ' Two voices on Pitch2 give code 14 and end the whole function, skipping
                        ' codes 15 and 16.
                        If Voice3 > 0 Then
                            NewClassCorrect(Index2(Voice3), 0, Index2(Voice), 0, Voice3, Voice, Area1, Area2, Area1, Area2, 14)
                            Exit Function
                        Else
                            Voice3 = Voice
                        End If
                    ElseIf Pos = Pitch3 Then
                        Voice1 = Voice
                    ElseIf Pos = Pitch5 Then
                        Voice2 = Voice
                    End If
                Next
                ' Code 15: the Pitch2 voice must lie at least 14 above the Pitch3 voice, with the
                ' bound shifted by Minor and IsMinor. With both 0, voices at 60 and 48 are 12
                ' apart and are reported.
                If Pitch3 > 0 And (nN(Voice3) - nN(Voice1)) < (14 + Ch2.Minor + Score.IsMinor(Area2)) Then
                    NewClassCorrect(Index2(Voice1), 0, Index2(Voice3), 0, Voice1, Voice3, Area1, Area2, Area1, Area2, 15)
                End If
                ' With IsMinor and Minor both 0 the test runs: when the Pitch2 voice moved, it
                ' must lie at least 9 above the Pitch5 voice, else code 16.
                If Not (Score.IsMinor(Area2) Or Ch2.Minor) Then
                    If Not cN(Voice3) = nN(Voice3) Then
                        If (nN(Voice3) - nN(Voice2)) < (9) Then
                            NewClassCorrect(Index2(Voice2), 0, Index2(Voice3), 0, Voice2, Voice3, Area1, Area2, Area1, Area2, 16)
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Codes 32, 33 and 34: how the first chord's tones Pitch1 and Pitch2 must move when the group
    ''' changes between two recognized chords in one key. Each group sets a mode in IsCheck, and the
    ''' voice on Pitch1 must then move as that mode allows; for group 7 with Pitch2 at 8, the voice
    ''' on Pitch2 must also fall by one or hold.
    ''' </summary>
    Private Function LimitedNote(ByVal Area1 As Integer, ByVal Area2 As Integer, ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer, ByVal cN() As Integer, ByVal nN() As Integer, _
    ByVal Index1() As Integer, ByVal Index2() As Integer) As Short
        Dim Tonality1 As Short, Tonality2 As Short
        Dim Chord1 As Chord, Chord2 As Chord
        Dim Voice As Integer
        Dim Group As String
        Dim Interval As Short, IsCheck As Short
        If ChordIndex1 > 0 And ChordIndex2 > 0 Then
            Tonality1 = Score.Tonality(Area1) * 7 + Score.IsMinor(Area1) * 3
            Tonality2 = Score.Tonality(Area2) * 7 + Score.IsMinor(Area2) * 3
            ' Nothing is checked across a key change or between chords of one group.
            If Tonality1 = Tonality2 Then
                Dim Pitch1 As Short, Pitch2 As Short
                Dim Tonality As Short
                Tonality = Tonality1
                Chord1 = colChords(CStr(ChordIndex1))
                Chord2 = colChords(CStr(ChordIndex2))
                If Not Chord1.Group = Chord2.Group Then
                    Select Case Chord1.Invert
                        Case 1
                            Pitch1 = Chord1.ChordPos(0)
                            Pitch2 = Chord1.ChordPos(5)
                        Case 2
                            Pitch1 = Chord1.ChordPos(3)
                            Pitch2 = Chord1.ChordPos(0)
                        Case Else
                            Pitch1 = Chord1.ChordPos(3)
                            Pitch2 = Chord1.ChordPos(5)
                    End Select
                    Group = Chord1.Group
                    Select Case Group
                        Case 5
                            ' Group 5, unless the chord is 21 (1021) or the next chord is group 8
                            ' to 10. Mode 4 (must rise by exactly 1) applies to a root-position
                            ' chord with Tensions up to 7 going to chord 5 (1005); any other case
                            ' gets mode 1 (must move by exactly 1 either way).
                            If Not ChordIndex1 = 21 - Score.IsMinor(Area1) * 1000 Then
                                If Not (Chord2.Group > 7 And Chord2.Group < 11) Then
                                    If Chord1.Tensions <= 7 And Chord1.Invert = 0 And ChordIndex2 = 5 - Score.IsMinor(Area1) * 1000 Then
                                        IsCheck = 4
                                    Else
                                        IsCheck = 1
                                    End If
                                End If
                            End If
                        Case 7
                            ' Groups 7 to 10 use mode 2, the same step rule as mode 1, unless the
                            ' next chord is group 7 to 10; only group 7 also arms the Pitch2
                            ' check.
                            If Pitch2 = 8 Then Interval = 1
                            If Not (Chord2.Group > 6 And Chord2.Group < 11) Then
                                IsCheck = 2
                            End If
                        Case 8, 9, 10
                            If Not (Chord2.Group > 6 And Chord2.Group < 11) Then
                                IsCheck = 2
                            End If
                        Case 13
                            If Not (Chord2.Group > 6 And Chord2.Group < 11) Then
                                ' Group 13 uses mode 3: the Pitch1 voice must fall by 1 or rise by
                                ' 2.
                                IsCheck = 3
                            End If
                    End Select
                    If IsCheck > 0 Then
                        For Voice = 1 To 4
                            ' The first voice breaking its rule on Pitch1 is recorded and ends the
                            ' voice loop, so the voices after it are not checked.
                            If (cN(Voice) + 60 - Tonality) Mod 12 = Pitch1 Then
                                Select Case IsCheck
                                    Case 1, 2
                                        If Not (Math.Abs(nN(Voice) - cN(Voice)) = 1) Then
                                            NewClassCorrect(Index1(Voice), Index2(Voice), 0, 0, Voice, Voice, Area1, Area2, Area1, Area2, 32)
                                            Exit For
                                        End If
                                    Case 3
                                        If Not (nN(Voice) - cN(Voice) = -1 Or nN(Voice) - cN(Voice) = 2) Then
                                            NewClassCorrect(Index1(Voice), Index2(Voice), 0, 0, Voice, Voice, Area1, Area2, Area1, Area2, 33)
                                            Exit For
                                        End If
                                    Case 4
                                        If Not (nN(Voice) - cN(Voice) = 1) Then
                                            NewClassCorrect(Index1(Voice), Index2(Voice), 0, 0, Voice, Voice, Area1, Area2, Area1, Area2, 32)
                                            Exit For
                                        End If
                                End Select
                            ElseIf (cN(Voice) + 60 - Tonality) Mod 12 = Pitch2 Then
                                Select Case Interval
                                    Case 1
                                        If Not (nN(Voice) - cN(Voice) = -1 Or nN(Voice) - cN(Voice) = 0) Then
                                            NewClassCorrect(Index1(Voice), Index2(Voice), 0, 0, Voice, Voice, Area1, Area2, Area1, Area2, 34)
                                        End If
                                End Select
                            End If
                        Next Voice
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Three rules: code 28 for voices 2 and 3 exactly 12 apart on ChordPos(1) of a first-inversion
    ''' chord, code 37 for chord 31 to chord 5, and code 29 at the final area before chord 11.
    ''' Chords 31, 5 and 11 each take their 1000-higher form when the matching area's IsMinor is -1.
    ''' </summary>
    Private Function One_Base3(ByVal Area1 As Integer, ByVal Area2 As Integer, _
    ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer, ByVal cN() As Integer, ByVal nN() As Integer, _
    ByVal Index1() As Integer, ByVal Index2() As Integer) As Short
        Dim Chord1 As Chord, Chord2 As Chord
        Dim Tonality1 As Short = Score.Tonality(Area1) * 7 + Score.IsMinor(Area1) * 3
        Dim Tonality2 As Short = Score.Tonality(Area2) * 7 + Score.IsMinor(Area2) * 3
        Dim I As Integer, Interval As Short, IsCheck As Short
        Dim Pitch2 As Short, Pitch3 As Short
        If ChordIndex1 > 0 Then
            Chord1 = colChords(CStr(ChordIndex1))
            ' IsCheck first holds a pitch value and later a voice number.
            If Chord1.Invert = 1 Then
                IsCheck = Chord1.ChordPos(1)
                ' Example with Tonality 0 and ChordPos(1) of 4: voice 2 on 52 and voice 3 on 64
                ' are reported.
                If cN(3) - cN(2) = 12 And (cN(2) + 60 - Tonality1) Mod 12 = IsCheck Then
                    NewClassCorrect(Index1(2), 0, Index1(3), 0, 2, 3, Area1, Area2, Area1, Area2, 28)
                End If
            End If
            If ChordIndex2 > 0 Then
                Chord2 = colChords(CStr(ChordIndex2))
                Select Case ChordIndex1
                    ' The Case value is computed when the Select runs, so it follows the first
                    ' area's IsMinor.
                    Case 31 - (1000 * Score.IsMinor(Area1))
                        If ChordIndex2 = 5 - (1000 * Score.IsMinor(Area2)) Then
                            Interval = Chord1.ChordPos(1)
                            IsCheck = 0
                            ' Code 37 names the lowest upper voice on the first chord's
                            ' ChordPos(1), with the same note index given as both of its notes.
                            For I = 2 To 4
                                If (cN(I) + 60 - Tonality1) Mod 12 = Interval Then
                                    IsCheck = I
                                    Exit For
                                End If
                            Next I
                            If IsCheck > 0 Then NewClassCorrect(Index1(IsCheck), 0, Index1(IsCheck), 0, IsCheck, IsCheck, Area1, Area2, Area1, Area2, 37)
                        End If
                    Case Else
                        ' Only for the pair ending on the last area with chord 11 (1011): each
                        ' upper voice ending on the second chord's ChordPos(8) must come from the
                        ' first chord's ChordPos(7), else code 29.
                        If Area2 = Score.AreaCount Then
                            If ChordIndex2 = 11 - (1000 * Score.IsMinor(Area2)) Then
                                Pitch2 = Chord2.ChordPos(8)
                                Pitch3 = Chord1.ChordPos(7)
                                For I = 2 To 4
                                    If (nN(I) + 60 - Tonality2) Mod 12 = Pitch2 Then
                                        If Not ((cN(I) + 60 - Tonality1) Mod 12 = Pitch3) Then
                                            NewClassCorrect(Index1(I), Index2(I), 0, 0, I, I, Area1, Area2, Area1, Area2, 29)
                                        End If
                                    End If
                                Next I
                            End If
                        End If
                End Select
            End If
        End If
    End Function
    ''' <summary>
    ''' Only between two recognized chords in one key: code 38 for chord 2 to chord 4 when upper
    ''' voices do not fall, and codes 39 to 42 for a leap of more than 9 in voices 1 to 4.
    ''' </summary>
    Private Function Sequence(ByVal Area1 As Integer, ByVal Area2 As Integer, _
    ByVal ChordIndex1 As Integer, ByVal ChordIndex2 As Integer, ByVal cN() As Integer, ByVal nN() As Integer, _
    ByVal Index1() As Integer, ByVal Index2() As Integer) As Short
        Dim Tonality1 As Short = Score.Tonality(Area1) * 7 + Score.IsMinor(Area1) * 3
        Dim Tonality2 As Short = Score.Tonality(Area2) * 7 + Score.IsMinor(Area2) * 3
        Dim I As Integer, Count As Short
        Dim C(2) As Integer
        If Tonality1 = Tonality2 Then
            If ChordIndex1 > 0 And ChordIndex2 > 0 Then
                If ChordIndex1 = 2 - Score.IsMinor(Area1) * 1000 And ChordIndex2 = 4 - Score.IsMinor(Area2) * 1000 Then
                    ' C is packed: the voices found, from voice 4 down to voice 2, fill slots 0,
                    ' 1 and 2 in turn.
                    For I = 4 To 2 Step -1
                        ' Voices that rise or hold are collected, from voice 4 down to voice 2.
                        If cN(I) - nN(I) <= 0 Then
                            C(Count) = I
                            Count = Count + 1
                        End If
                    Next I
                    ' One finding names the first two voices collected. With a single voice, C(1)
                    ' stays 0, so the second note and voice come from slot 0, which holds 0.
                    If Count > 0 Then
                        NewClassCorrect(Index1(C(0)), Index2(C(0)), Index1(C(1)), Index2(C(1)), C(0), C(1), Area1, Area2, Area1, Area2, 38)
                    End If
                End If
                ' Leaps of more than 9: voices 1 and 4 are exempt for exactly 12, voices 2 and 3
                ' are not. For example, voice 2 going from 60 to 72 gives code 40, while voice 4
                ' doing the same gives nothing.
                For I = 1 To 4
                    Select Case I
                        Case 1
                            If Math.Abs(cN(I) - nN(I)) > 9 And Not (Math.Abs(cN(I) - nN(I)) = 12) Then
                                NewClassCorrect(Index1(I), Index2(I), 0, 0, I, I, Area1, Area2, Area1, Area2, 39)
                            End If
                        Case 2
                            If Math.Abs(cN(I) - nN(I)) > 9 Then
                                NewClassCorrect(Index1(I), Index2(I), 0, 0, I, I, Area1, Area2, Area1, Area2, 40)
                            End If
                        Case 3
                            If Math.Abs(cN(I) - nN(I)) > 9 Then
                                NewClassCorrect(Index1(I), Index2(I), 0, 0, I, I, Area1, Area2, Area1, Area2, 41)
                            End If
                        Case 4
                            If Math.Abs(cN(I) - nN(I)) > 9 And Not (Math.Abs(cN(I) - nN(I)) = 12) Then
                                NewClassCorrect(Index1(I), Index2(I), 0, 0, I, I, Area1, Area2, Area1, Area2, 42)
                            End If
                    End Select
                Next I
            End If
        End If
    End Function
    ''' <summary>
    ''' Takes its key from MaxCorrectIndex, which NewClassCorrect and NewChordCorrect raise by 1
    ''' before creating the item, so keys run 1, 2, 3 after Correct_All resets it to 0. New findings
    ''' start enabled and not visible.
    ''' </summary>
    Public Sub New()
        cIndex = MaxCorrectIndex
        cEnabled = True
        cVisible = False
    End Sub
    ''' <summary>
    ''' Records a note finding. Most rules pass one voice's notes in the first and second area as N1
    ''' and N2, and a second voice's as N3 and N4, with 0 where a rule has no such note; CheckArea1
    ''' and CheckArea2 may span more than Area1 to Area2.
    ''' </summary>
    Private Sub NewClassCorrect(ByVal N1 As Integer, ByVal N2 As Integer, ByVal N3 As Integer, ByVal N4 As Integer, ByVal Voice1 As Short, _
    ByVal Voice2 As Short, ByVal Area1 As Integer, ByVal Area2 As Integer, ByVal CheckArea1 As Integer, ByVal CheckArea2 As Integer, ByVal CorrectNumber As Integer)
        ' Raised before New, which reads it. colCorrect.Add throws on a repeated key, so it must
        ' not be lowered without clearing colCorrect.
        MaxCorrectIndex += 1
        Dim Temp As New Correct
        With Temp
            .Area1 = Area1
            .Area2 = Area2
            .CheckArea1 = CheckArea1
            .CheckArea2 = CheckArea2
            .CorrectNumber = CorrectNumber
            .Note1 = N1
            .Note2 = N2
            .Note3 = N3
            .Note4 = N4
            .Voice1 = Voice1
            .Voice2 = Voice2
            colCorrect.Add(Temp, CStr(.Index))
        End With
    End Sub
    ''' <summary>
    ''' Records a chord finding. Its check range is always Area1 to Area2, and LabelIndex1 and
    ''' LabelIndex2 name the chord labels involved.
    ''' </summary>
    Private Sub NewChordCorrect(ByVal LabelIndex1 As Integer, ByVal LabelIndex2 As Integer, ByVal ChordIndex1 As Integer, _
    ByVal ChordIndex2 As Integer, ByVal Area1 As Integer, ByVal Area2 As Integer, ByVal CorrectNumber As Integer)
        MaxCorrectIndex += 1
        Dim Temp As New Correct
        With Temp
            .Area1 = Area1
            .Area2 = Area2
            .CheckArea1 = Area1
            .CheckArea2 = Area2
            .CorrectNumber = CorrectNumber
            .ChordLabel1 = LabelIndex1
            .ChordLabel2 = LabelIndex2
            .ChordIndex1 = ChordIndex1
            .ChordIndex2 = ChordIndex2
            colCorrect.Add(Temp, CStr(.Index))
        End With
    End Sub
End Class
