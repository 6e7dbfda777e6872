''' <summary>
''' SharpFlat stores one accidental sign that is attached to a score note, and it holds the shared
''' routines that choose, draw, move, hide and remove such signs. HalfInterval is the entry point.
''' It finds the note's offset from its natural pitch and removes or replaces any sign already
''' linked to the note. It then registers a new SharpFlat in colSharpFlat under the next
''' MaxSharpFlatIndex and passes the new pitch on to matching notes in the same bar and voice.
''' HalfNote chooses the glyph string from the root offset, the note's offset and any governing
''' sign. Delete hides a sign and then HalfDisable unlinks it and rebuilds the pitch links of notes
''' that pointed at it. Signs and notes refer to each other only by integer index: LinkNote on the
''' sign, and LinkItem and LinkOther on the note.
''' </summary>
Public Class SharpFlat

    Private sArea As Integer
    Private sBar As Integer
    Private sColor As Brush
    Private sEnabled As Boolean
    Private sIndex As Integer
    ''' <summary>
    ''' Index in colSharpFlat of a newer sign that was drawn over this one. It is set by
    ''' HalfInterval's overlap test, and HalfDisable redraws that sign when this one is disabled.
    ''' </summary>
    Private sLayer As Integer
    Private sLocationX, sLocationY As Single
    Private sLocked As Boolean
    Private sName As String
    ''' <summary>
    ''' Index of the note in cNote/colNotes that this sign belongs to. EraseHalf and HalfDisable
    ''' find the note through it.
    ''' </summary>
    Private sLinkNote As Integer
    Private sParent As PictureBox
    Private sPosition As Short
    ''' <summary>
    ''' Held as Short, but the UpDown property takes an Integer, so every Set narrows the value to
    ''' the Short range.
    ''' </summary>
    Private sUpDown As Short
    Private sSlide As Single
    Private sSteps As Integer
    Private sVisible As Boolean
    ''' <summary>
    ''' Font used by Draw for every sign. The strings returned by HalfNote are glyphs in this font.
    ''' </summary>
    Private fNote As New Font("mfont3", 40)

    Public Property Area() As Integer
        Get
            Area = sArea
        End Get
        Set(ByVal Value As Integer)
            sArea = Value
        End Set
    End Property
    Public Property Bar() As Integer
        Get
            Bar = sBar
        End Get
        Set(ByVal Value As Integer)
            sBar = Value
        End Set
    End Property
    Public Property Color() As Brush
        Get
            Color = sColor
        End Get
        Set(ByVal Value As Brush)
            sColor = Value
        End Set
    End Property
    Public Property Enabled() As Boolean
        Get
            Enabled = sEnabled
        End Get
        Set(ByVal Value As Boolean)
            sEnabled = Value
        End Set
    End Property
    Public Property Index() As Integer
        Get
            Index = sIndex
        End Get
        Set(ByVal Value As Integer)
            sIndex = Value
        End Set
    End Property
    Public Property Layer() As Integer
        Get
            Layer = sLayer
        End Get
        Set(ByVal Value As Integer)
            sLayer = Value
        End Set
    End Property
    Public Property LocationX() As Single
        Get
            LocationX = sLocationX
        End Get
        Set(ByVal Value As Single)
            sLocationX = Value
        End Set
    End Property
    Public Property LocationY() As Single
        Get
            LocationY = sLocationY
        End Get
        Set(ByVal Value As Single)
            sLocationY = Value
        End Set
    End Property
    Public Property Locked() As Boolean
        Get
            Locked = sLocked
        End Get
        Set(ByVal Value As Boolean)
            sLocked = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Name = sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property
    Public Property LinkNote() As Integer
        Get
            LinkNote = sLinkNote
        End Get
        Set(ByVal Value As Integer)
            sLinkNote = Value
        End Set
    End Property
    Public Property Parent() As PictureBox
        Get
            Parent = sParent
        End Get
        Set(ByVal Value As PictureBox)
            sParent = Value
        End Set
    End Property
    Public Property Position() As Short
        Get
            Position = sPosition
        End Get
        Set(ByVal Value As Short)
            sPosition = Value
        End Set
    End Property
    ''' <summary>
    ''' The sign's total offset from the natural pitch. HalfNote reads only whether it is positive,
    ''' negative or zero.
    ''' </summary>
    Public Property UpDown() As Integer
        Get
            UpDown = sUpDown
        End Get
        Set(ByVal Value As Integer)
            sUpDown = Value
        End Set
    End Property
    Public Property Slide() As Single
        Get
            Slide = sSlide
        End Get
        Set(ByVal Value As Single)
            sSlide = Value
        End Set
    End Property
    Public Property Steps() As Integer
        Get
            Steps = sSteps
        End Get
        Set(ByVal Value As Integer)
            sSteps = Value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Visible = sVisible
        End Get
        Set(ByVal Value As Boolean)
            sVisible = Value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the glyph string for changing note Index by UpDown. It compares two GetPitchNumber
    ''' results for the note's position to get the root offset (intInterval), and the note's current
    ''' PitchNumber minus the natural pitch to get its own offset (newInterval). The nested branches
    ''' then test any governing sign, intInterval in -1..1, newInterval in -1..1, and the sign of
    ''' UpDown. Any other combination, or an UpDown of zero in most branches, leaves the result
    ''' empty. "Default" asks the caller to drop the existing sign.
    ''' </summary>
    Public Function HalfNote(ByVal Index As Integer, ByVal UpDown As Short, ByVal Area As Integer) As String

        Dim intInterval As Short        'interval relative to root note
        Dim newInterval As Short        'new interval, relative to root note
        Dim strName As String           'the note to be returned
        Dim newSharpFlat As SharpFlat
        Dim shInterval As Short

        ' cNote is indexed by the note's position in colNotes, so Index must be a valid note
        ' index.
        Dim shRoot As Short = cNote.Position(Index)                          'position of root note
        intInterval = GetPitchNumber(shRoot, False, Area) - GetPitchNumber(shRoot, True, Area) 'get interval
        strName = ""

        newInterval = cNote.PitchNumber(Index) - GetPitchNumber(shRoot, False, Area) 'get pitch number of this note

        ' LinkOther holds the colSharpFlat index of a sign on another note that sets this note's
        ' pitch. HalfInterval assigns it to matching notes, and HalfDisable reassigns it.
        If cNote.LinkOther(Index) > 0 Then  'linked note
            newSharpFlat = colSharpFlat(cNote.LinkOther(Index))
            ' Only the sign of the governing sign's UpDown is used. Each branch below splits into
            ' greater than, less than and equal to zero.
            shInterval = newSharpFlat.UpDown
            If intInterval = 0 Then             'natural root note
                If newInterval = 1 Then         'sharp note
                    If shInterval > 0 Then
                        If UpDown < 0 Then
                            strName = "n"
                        End If
                    ElseIf shInterval < 0 Then
                        If UpDown < 0 Then
                            strName = "n"
                        End If
                    Else
                        If UpDown < 0 Then
                            strName = "Default"
                        End If
                    End If
                ElseIf newInterval = -1 Then    'flat note
                    If shInterval > 0 Then
                        If UpDown > 0 Then
                            strName = "n"
                        End If
                    ElseIf shInterval < 0 Then
                        If UpDown > 0 Then
                            strName = "n"
                        End If
                    Else
                        If UpDown > 0 Then
                            strName = "Default"
                        End If
                    End If
                ElseIf newInterval = 0 Then
                    ' The note sits at its natural pitch, so both directions give a sign. For
                    ' example, intInterval 0, newInterval 0, shInterval 2 and UpDown -1 gives "b".
                    If shInterval > 0 Then
                        If UpDown > 0 Then
                            strName = "Default"
                        Else
                            strName = "b"
                        End If
                    ElseIf shInterval < 0 Then
                        If UpDown < 0 Then
                            strName = "Default"
                        Else
                            strName = "#"
                        End If
                    Else
                        If UpDown < 0 Then
                            strName = "b"
                        Else
                            strName = "#"
                        End If
                    End If
                End If
            ElseIf intInterval = 1 Then         'sharp root note
                If newInterval = 1 Then         'sharp note
                    If shInterval > 0 Then
                        If UpDown < 0 Then
                            strName = "k"
                        End If

                    ElseIf shInterval < 0 Then
                        If UpDown < 0 Then
                            strName = "#"
                        End If
                    Else
                        If UpDown < 0 Then
                            strName = "Default"
                        End If
                    End If
                ElseIf newInterval = -1 Then    'flat note
                    If shInterval > 0 Then
                        If UpDown > 0 Then
                            strName = "k"
                        End If
                    ElseIf shInterval < 0 Then
                        If UpDown > 0 Then
                            strName = "#"
                        End If
                    Else
                        If UpDown > 0 Then
                            strName = "Default"
                        End If
                    End If
                ElseIf newInterval = 0 Then
                    ' Same layout as the natural-root case, but the sharp-root table returns
                    ' different glyphs for the same combinations.
                    If shInterval > 0 Then
                        If UpDown > 0 Then
                            strName = "Default"
                        Else
                            strName = "n"
                        End If
                    ElseIf shInterval < 0 Then
                        If UpDown < 0 Then
                            strName = "Default"
                        Else
                            strName = "N"
                        End If
                    Else
                        If UpDown < 0 Then
                            strName = "n"
                        Else
                            strName = "N"
                        End If
                    End If
                End If
            ElseIf intInterval = -1 Then         'flat root note
                If newInterval = 1 Then         'sharp note
                    If shInterval > 0 Then
                        If UpDown < 0 Then
                            strName = "b"
                        End If
                    ElseIf shInterval < 0 Then
                        If UpDown < 0 Then
                            strName = "l"
                        End If
                    Else
                        If UpDown < 0 Then
                            strName = "Default"
                        End If
                    End If
                ElseIf newInterval = -1 Then    'flat note
                    If shInterval > 0 Then
                        If UpDown > 0 Then
                            strName = "b"
                        End If
                    ElseIf shInterval < 0 Then
                        If UpDown > 0 Then
                            strName = "l"
                        End If
                    Else
                        If UpDown > 0 Then
                            strName = "Default"
                        End If
                    End If
                ElseIf newInterval = 0 Then
                    ' For a flat root at natural pitch with a positive governing sign, any UpDown
                    ' that is not positive gives "/".
                    If shInterval > 0 Then
                        If UpDown > 0 Then
                            strName = "Default"
                        Else
                            strName = "/"
                        End If
                    ElseIf shInterval < 0 Then
                        If UpDown < 0 Then
                            strName = "Default"
                        Else
                            strName = "n"
                        End If
                    Else
                        If UpDown < 0 Then
                            strName = "/"
                        Else
                            strName = "n"
                        End If
                    End If
                End If
            End If
        Else                                    'no linked note
            ' With no governing sign, only the direction of UpDown matters. For example,
            ' intInterval 1, newInterval 0 and UpDown -1 gives "n". An UpDown of 0 gives nothing.
            If intInterval = 0 Then
                If newInterval = 1 Then         'sharp note
                    If UpDown < 0 Then
                        strName = "Default"
                    End If
                ElseIf newInterval = -1 Then    'flat note
                    If UpDown > 0 Then
                        strName = "Default"
                    End If
                ElseIf newInterval = 0 Then
                    If UpDown > 0 Then
                        strName = "#"
                    ElseIf UpDown < 0 Then
                        strName = "b"
                    End If
                End If
            ElseIf intInterval = 1 Then
                If newInterval = 1 Then         'sharp note
                    If UpDown < 0 Then
                        strName = "Default"
                    End If
                ElseIf newInterval = -1 Then    'flat note
                    If UpDown > 0 Then
                        strName = "Default"
                    End If
                ElseIf newInterval = 0 Then
                    If UpDown > 0 Then
                        strName = "N"
                    ElseIf UpDown < 0 Then
                        strName = "n"
                    End If
                End If
            ElseIf intInterval = -1 Then
                If newInterval = 1 Then         'sharp note
                    If UpDown < 0 Then
                        strName = "Default"
                    End If
                ElseIf newInterval = -1 Then    'flat note
                    If UpDown > 0 Then
                        strName = "Default"
                    End If
                ElseIf newInterval = 0 Then
                    If UpDown > 0 Then
                        strName = "n"
                    ElseIf UpDown < 0 Then
                        strName = "/"
                    End If
                End If
            End If
        End If
        ' A "Default" result means removing a sign, but the note has none. The result is turned
        ' into an empty string and the user gets an audible beep.
        If cNote.LinkItem(Index) = 0 And strName = "Default" Then
            strName = ""
            Beep()
        End If
        Return strName
    End Function

    ''' <summary>
    ''' Draws a sign glyph with its top-left corner 9 units left of X and 2 units below Y. The
    ''' Single coordinates are converted to Integer for the Rectangle.
    ''' </summary>
    Public Sub Draw(ByVal StringName As String, ByVal Color As Brush, ByVal Canvas As PictureBox, ByVal X As Single, ByVal Y As Single)
        Dim Graphics As Graphics = Canvas.CreateGraphics          'create graphics layer on canvas
        Dim newRect As New Rectangle(X - 9, Y + 2, 0, 0)
        ' On the main form the glyph goes into the shared flagGraphics buffer. That buffer is then
        ' set as the canvas background so the glyph survives repaints. Anywhere else it is drawn
        ' straight onto the control, and the next repaint loses it.
        If Canvas.Parent.Name = "frmMain" Then
            flagGraphics.DrawString(StringName, fNote, Color, newRect, StringFormat)
            Canvas.BackgroundImage = flagScore
            Canvas.Invalidate()
        Else
            Graphics.DrawString(StringName, fNote, Color, newRect, StringFormat)
        End If
        Graphics.Dispose()
    End Sub

    ''' <summary>
    ''' Hides the sign first, because EraseHalf still needs its LinkNote. Only then does HalfDisable
    ''' clear the links and recompute the pitches of the notes that depended on it.
    ''' </summary>
    Public Sub Delete(ByVal Index As Integer, ByVal Canvas As PictureBox)


        HalfVisible(Index, False)
        HalfDisable(Index)
    End Sub

    ''' <summary>
    ''' Turns off sign Index and undoes its effect on the notes. It redraws any sign layered over it
    ''' and clears the owning note's LinkItem. Then every enabled note governed by the sign is
    ''' relinked to the nearest earlier signed note in the same bar and position, or is reset to its
    ''' natural pitch.
    ''' </summary>
    Public Sub HalfDisable(ByVal Index As Integer)

        Dim cCount1 As Integer
        Dim cCount2 As Integer
        Dim cMaxPosition As Integer
        Dim cNoteIndex As Integer
        Dim newSharpFlat As SharpFlat
        Dim newNote As clsNotes
        Dim newNote2 As clsNotes
        Dim newB4 As clsNotes
        Dim newdeleteNote As clsNotes

        Dim newSharp As SharpFlat


        newSharpFlat = colSharpFlat(Index)

        ' Disabled first so that HalfInterval's overlap test and later scans ignore this sign.
        newSharpFlat.Enabled = False
        ' A sign drawn over this one was shifted left when it was added. HalfMove redraws it at
        ' its linked note's position so it does not vanish with the erased area.
        If newSharpFlat.Layer > 0 Then
            newSharp = colSharpFlat(newSharpFlat.Layer)
            HalfMove(newSharp.Index, cNote.LocationX(newSharp.LinkNote), cNote.LocationY(newSharp.LinkNote), fMain.picScore)
        End If
        'half does not change pitch of linked note
        'but need to reset note
        newB4 = colNotes(newSharpFlat.LinkNote)  'on screen note
        With newB4
            .LinkItem(newSharpFlat.LinkNote) = 0
        End With
        ' cCount1 counts the loop passes, so it is the 1-based position of newNote in colNotes.
        ' The index-based note properties rely on that.
        For Each newNote In colNotes
            cCount1 = cCount1 + 1
            If newNote.Enabled(cCount1) And newNote.LinkOther(cCount1) = Index Then       'changing sharp/flat note
                ' Placeholder only. It is read only when the inner search finds a match, that is,
                ' when cMaxPosition > 0.
                newdeleteNote = colNotes(1)
                cCount2 = 0
                cMaxPosition = 0
                For Each newNote2 In colNotes
                    cCount2 = cCount2 + 1
                    If cCount2 <= colNotes.Count Then
                        ' Looks for the signed note in the same position and bar whose default
                        ' value is largest while still below this note's. cMaxPosition and
                        ' cNoteIndex remember the best match found so far.
                        If newNote2.Enabled(cCount2) And newNote2.Position(cCount2) = newNote.Position(cCount1) And newNote2(cCount2) > cMaxPosition And newNote2(cCount2) < newNote(cCount1) And newNote2.Bar(cCount2) = newNote.Bar(cCount1) And newNote2.LinkItem(cCount2) > 0 Then
                            cMaxPosition = newNote2(cCount2)
                            cNoteIndex = newNote2.NoteIndex(cCount2)
                            newdeleteNote = colNotes(cNoteIndex)
                        End If
                    End If
                Next

                If newNote.LinkItem(cCount1) > 0 Then
                    ' A match exists: the note now takes its pitch link from that earlier sign.
                    If cMaxPosition > 0 Then       'found an older sharp/flat within bar
                        If newdeleteNote.PitchNumber(cNoteIndex) = newNote.PitchNumber(cCount1) Then
                            Delete(newB4.LinkItem(cCount1), fMain.picScore)
                            newNote.PitchNumber(cCount1) = newdeleteNote.PitchNumber(cNoteIndex)
                        End If
                        newNote.LinkOther(cCount1) = newdeleteNote.LinkItem(cNoteIndex)
                    Else
                        ' No earlier sign in the bar. If the note's pitch equals its natural
                        ' pitch, its own sign is removed and the pitch link is cleared.
                        If newNote.PitchNumber(cCount1) = GetPitchNumber(newNote.Position(cCount1), False, newNote(cCount1)) Then
                            Delete(newB4.LinkItem(cCount1), fMain.picScore)
                            newNote.LinkItem(cCount1) = 0
                            newNote.PitchNumber(cCount1) = GetPitchNumber(newNote.Position(cCount1), False, newNote(cCount1))
                        End If
                        newNote.LinkOther(cCount1) = 0
                    End If
                Else
                    ' The note has no sign of its own, so it copies both the link and the pitch of
                    ' the earlier signed note. If there is none, it falls back to the natural
                    ' pitch.
                    If cMaxPosition > 0 Then       'found an older sharp/flat within bar
                        newNote.LinkOther(cCount1) = newdeleteNote.LinkItem(cNoteIndex)
                        newNote.PitchNumber(cCount1) = newdeleteNote.PitchNumber(cNoteIndex)
                    Else
                        newNote.LinkOther(cCount1) = 0
                        newNote.PitchNumber(cCount1) = GetPitchNumber(newNote.Position(cCount1), False, newNote(cCount1))
                    End If
                End If
            End If

        Next
        newB4 = Nothing
    End Sub

    ''' <summary>
    ''' Moves sign Index to (X, Y). EraseHalf clears the old image by repainting the linked note's
    ''' area, and the sign is redrawn at its new place.
    ''' </summary>
    Public Sub HalfMove(ByVal Index As Integer, ByVal X As Single, ByVal Y As Single, ByVal Canvas As PictureBox)
        Dim newSharp As SharpFlat = colSharpFlat(Index)

        EraseHalf(Index, Canvas)    'erases BACKGROUND sharp/flat
        newSharp.LocationX = X      'sets new x
        newSharp.LocationY = Y      'sets new y
        Draw(newSharp.Name, newSharp.Color, Canvas, X, Y)       'draws sharp at location


    End Sub

    ''' <summary>
    ''' Shows or hides a sign at its stored location and canvas. The Visible flag matters because
    ''' HalfInterval's overlap test only considers visible signs.
    ''' </summary>
    Public Sub HalfVisible(ByVal Index As Integer, ByVal Visible As Boolean)
        Dim newSharp As SharpFlat = colSharpFlat(Index)
        With newSharp
            If Visible Then
                Draw(.Name, .Color, .Parent, .LocationX, .LocationY)
                newSharp.Visible = True
            Else
                newSharp.Visible = False
                EraseHalf(Index, .Parent)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Applies a change of UpDown to note Index using glyph Name. If the note already has a sign,
    ''' "Default" switches to the delete path and any other non-empty name removes the old sign
    ''' first. Otherwise it builds and draws a new sign, adds UpDown to the note's PitchNumber and
    ''' carries the pitch to matching notes. Both paths finish by marking the score edited and
    ''' calling fMain.Correct.
    ''' </summary>
    Public Sub HalfInterval(ByVal Name As String, ByVal Index As Integer, ByVal UpDown As Short)

        Dim Area As Integer = cNote(Index)
        Dim Bar As Integer = cNote.Bar(Index)
        Dim Parent As PictureBox
        Dim Color As Brush
        Dim Position As Short = cNote.Position(Index)
        Dim X, Y As Single
        Dim yLink As Integer
        Dim yLayer As Integer
        Dim yUpDown As Short
        Dim ICount As Integer
        Dim ICount2 As Integer
        Dim ySharpFlat As SharpFlat
        'layers
        Dim newNote As clsNotes

        X = cNote.LocationX(Index)
        Y = cNote.LocationY(Index)
        Parent = fMain.picScore
        Color = Brushes.Black

        yLink = cNote.LinkItem(Index)
        yLayer = cNote.Layer(Index)

        ' The note's current offset from its natural pitch. For example, a PitchNumber one above
        ' GetPitchNumber(Position, False, Area) gives 1.
        yUpDown = cNote.PitchNumber(Index) - GetPitchNumber(Position, False, Area)

        If Name = "Default" And yLink > 0 Then
            Name = "Delete"
        ElseIf Name <> "" And yLink > 0 Then
            Delete(yLink, Parent)
        End If

        If Name <> "Delete" Then

            ' Incremented before use, so the new sign's Index equals its colSharpFlat key. Indices
            ' are never reused, even after a Delete.
            MaxSharpFlatIndex = MaxSharpFlatIndex + 1
            Dim newSharpFlat As New SharpFlat
            With newSharpFlat
                .Index = MaxSharpFlatIndex
                .Name = Name
                .Color = Color
                .Parent = Parent
                ' For a layered note whose voice number is lower than its partner's, the note is
                ' moved 10 units right and its Slide grows by 10. The sign is then placed at the
                ' shifted X.
                If yLayer > 0 Then
                    If cNote.Voice(Index) < cNote.Voice(yLayer) Then
                        X = X + 10
                        Note.Move(Index, X, Y, Brushes.Black)
                        cNote.Slide(Index) = cNote.Slide(Index) + 10
                    End If
                End If

                .LocationX = X
                .LocationY = Y
                ' Stores the combined offset. A note already one step up (yUpDown 1) and raised by
                ' 1 gives UpDown 2.
                .UpDown = UpDown + yUpDown        'works out what is in front
                .Area = Area
                .Bar = Bar
                .Position = Position
                .Enabled = True
                .Steps = cNote.Steps(Index)
                .LinkNote = Index

                ' Finds the first enabled, visible sign at exactly the same X and less than 16
                ' units away vertically. The old sign's Layer records the new one so HalfDisable
                ' can later redraw the old sign. Exit For limits this to one overlapping sign.
                For ICount = 1 To colSharpFlat.Count
                    ySharpFlat = colSharpFlat(ICount)
                    With ySharpFlat
                        If .Enabled And .Visible Then
                            If .LocationX = X Then
                                If Math.Abs(.LocationY - Y) < 16 Then
                                    ' This shifts the new sign 6 units left.
                                    newSharpFlat.LocationX = newSharpFlat.LocationX - 6
                                    .Layer = newSharpFlat.Index
                                    Exit For
                                End If
                            End If
                        End If
                    End With
                Next

                .Draw(Name, Color, Parent, .LocationX, .LocationY)
                .Visible = True
                ' The link is set only after drawing. It gives HalfDisable and later HalfInterval
                ' calls a way back to this sign.
                cNote.LinkItem(Index) = MaxSharpFlatIndex
                ' The Short sum fails with OverflowException if it leaves the Short range.
                cNote.PitchNumber(Index) = cNote.PitchNumber(Index) + UpDown            'puts right pitch number for linked note
            End With
            colSharpFlat.Add(newSharpFlat, CStr(MaxSharpFlatIndex))

            ' ICount2 counts the loop passes and starts at 0, so it is the note's 1-based
            ' position. Matching notes share Enabled, Position, Bar and Voice, and have a default
            ' value not below Area. Each one except the note itself takes the new pitch and a link
            ' to the new sign, and its own sign is deleted.
            For Each newNote In colNotes
                ICount2 += 1
                With newNote
                    If .Enabled(ICount2) And .Position(ICount2) = Position And newNote(ICount2) >= Area And .Bar(ICount2) = Bar And .Voice(ICount2) = cNote.Voice(Index) Then
                        If Not .NoteIndex(ICount2) = Index Then
                            .PitchNumber(ICount2) = cNote.PitchNumber(Index)        'sets pitch number

                            .LinkOther(ICount2) = MaxSharpFlatIndex         'sets link to its colNote
                            If .LinkItem(ICount2) > 0 Then           'deletes any other sharpflat
                                Delete(.LinkItem(ICount2), Parent)
                            End If
                        End If
                    End If
                End With
            Next
        Else
            'DELETE double flat/sharp
            cSharpFlat.Delete(cNote.LinkItem(Index), Parent)
            ' The delete path removes the linked sign but still applies UpDown to the note's
            ' pitch.
            cNote.PitchNumber(Index) = cNote.PitchNumber(Index) + UpDown
        End If

        ' Runs after both paths, so every change marks the score edited and is passed to
        ' fMain.Correct.
        SetEdit(True)
        fMain.Correct(Index)
    End Sub

    ''' <summary>
    ''' Does not paint over the sign. It repaints the linked note's area and draws the note again,
    ''' which removes any sign drawn there. Afterwards flagScore is made the background and the
    ''' canvas is invalidated so the result shows.
    ''' </summary>
    Private Sub EraseHalf(ByVal Index As Integer, ByVal Canvas As PictureBox)
        'this is in background
        'erases a sharp/flat in the background
        'need index
        'need location X,Y
        Dim newNoteIndex As Integer = colSharpFlat(Index).LinkNote
        Note.Area_Redraw(newNoteIndex, Canvas)     'repaints area on screen
        With cNote
            Note.Note_PaintFlag(.NotesName(newNoteIndex), .LocationX(newNoteIndex), .LocationY(newNoteIndex), Canvas, Brushes.Black)      'draws bar notes
            Note.Note_Paste(newNoteIndex)                                                                                                  'draws note
        End With
        Canvas.BackgroundImage = flagScore
        Canvas.Invalidate()
    End Sub

End Class
