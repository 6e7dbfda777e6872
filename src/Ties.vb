''' <summary>
''' Stores each tie between two notes as a Ties object in the shared colTies collection and draws it
''' as elliptical arcs on the score. Every indexed property looks up colTies by Index and reads or
''' writes that object, not the instance it is called on. Load registers a tie, links both notes to
''' it and calls the four-argument Draw_Tie, which computes the arc geometry, draws it onto
''' flagGraphics and stores the arc parameters back through the properties. The two-argument
''' Draw_Tie later redraws from those stored values. Delete only disables a tie and unlinks its
''' notes; the object stays in colTies.
''' </summary>
Public Class Ties
    ''' <summary>
    ''' The t-prefixed fields hold one tie's state and matter only on objects kept in colTies,
    ''' because no property below reads them on its own instance.
    ''' </summary>
    Public tAreaE As Integer
    Public tAreaS As Integer
    Public tDegreeLength1 As Single
    Public tDegreeLength2 As Single
    Public tDegreeStart1 As Single
    Public tDegreeStart2 As Single
    Public tBeginBar As Short
    Public tBeginStep As Short
    Public tEnabled As Boolean
    Public tHeight As Single
    Public tIndex As Integer
    ''' <summary>
    ''' Set only when the two notes have different Steps values; only then are the second-arc fields
    ''' tX2, tY2, tWidth2, tDegreeStart2 and tDegreeLength2 filled in.
    ''' </summary>
    Public tMultiSteps As Boolean
    Public tNoteIndex1 As Integer
    Public tNoteIndex2 As Integer
    Public tPart As Short
    Public tTiePen As Pen
    ''' <summary>
    ''' Holds +1 or -1 from Draw_Tie and multiplies every arc angle, so it picks which half of the
    ''' ellipse is drawn.
    ''' </summary>
    Public tUL As Short
    Public tWidth1 As Single
    Public tWidth2 As Single
    Public tX1 As Single
    Public tX2 As Single
    Public tY1 As Single
    Public tY2 As Single

    ''' <summary>
    ''' As the Default property, ties(5) means AreaS(5).
    ''' </summary>
    Default Public Property AreaS(ByVal Index As Integer) As Integer
        Get
            Return colTies.Item(Index).tAreaS
        End Get
        Set(ByVal Value As Integer)
            colTies.Item(Index).tAreaS = Value
        End Set
    End Property
    Public Property AreaE(ByVal Index As Integer) As Integer
        Get
            Return colTies.Item(Index).tAreaE
        End Get
        Set(ByVal Value As Integer)
            colTies.Item(Index).tAreaE = Value
        End Set
    End Property
    Public Property DegreeLength1(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tDegreeLength1
        End Get
        Set(ByVal Value As Single)
            colTies.Item(Index).tDegreeLength1 = Value
        End Set
    End Property
    Public Property DegreeLength2(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tDegreeLength2
        End Get
        Set(ByVal Value As Single)
            colTies.Item(Index).tDegreeLength2 = Value
        End Set
    End Property
    Public Property DegreeStart1(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tDegreeStart1
        End Get
        Set(ByVal Value As Single)
            colTies.Item(Index).tDegreeStart1 = Value
        End Set
    End Property
    Public Property DegreeStart2(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tDegreeStart2
        End Get
        Set(ByVal Value As Single)
            colTies.Item(Index).tDegreeStart2 = Value
        End Set
    End Property
    Public Property BeginBar(ByVal Index As Integer) As Short
        Get
            Return colTies.Item(Index).tBeginBar
        End Get
        Set(ByVal Value As Short)
            colTies.Item(Index).tBeginBar = Value
        End Set
    End Property
    Public Property BeginStep(ByVal Index As Integer) As Short
        Get
            Return colTies.Item(Index).tBeginStep
        End Get
        Set(ByVal Value As Short)
            colTies.Item(Index).tBeginStep = Value
        End Set
    End Property
    Public Property Enabled(ByVal Index As Integer) As Boolean
        Get
            Return colTies.Item(Index).tEnabled
        End Get
        Set(ByVal value As Boolean)
            colTies.Item(Index).tEnabled = value
        End Set
    End Property
    Public Property Height(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tHeight
        End Get
        Set(ByVal value As Single)
            colTies.Item(Index).tHeight = value
        End Set
    End Property
    Public Property TieIndex(ByVal Index As Integer) As Integer
        Get
            Return colTies.Item(Index).tIndex
        End Get
        Set(ByVal value As Integer)
            colTies.Item(Index).tIndex = value
        End Set
    End Property
    Public Property MultiSteps(ByVal Index As Integer) As Boolean
        Get
            Return colTies.Item(Index).tMultiSteps
        End Get
        Set(ByVal value As Boolean)
            colTies.Item(Index).tMultiSteps = value
        End Set
    End Property
    Public Property NoteIndex1(ByVal Index As Integer) As Integer
        Get
            Return colTies.Item(Index).tNoteIndex1
        End Get
        Set(ByVal Value As Integer)
            colTies.Item(Index).tNoteIndex1 = Value
        End Set
    End Property
    Public Property NoteIndex2(ByVal Index As Integer) As Integer
        Get
            Return colTies.Item(Index).tNoteIndex2
        End Get
        Set(ByVal Value As Integer)
            colTies.Item(Index).tNoteIndex2 = Value
        End Set
    End Property
    Public Property Part(ByVal Index As Integer) As Short
        Get
            Return colTies.Item(Index).tPart
        End Get
        Set(ByVal value As Short)
            colTies.Item(Index).tPart = value
        End Set
    End Property
    Public Property TiePen(ByVal Index As Integer) As Pen
        Get
            Return colTies.Item(Index).tTiePen
        End Get
        Set(ByVal value As Pen)
            colTies.Item(Index).tTiePen = value
        End Set
    End Property
    Public Property ULt(ByVal Index As Integer) As Short
        Get
            Return colTies.Item(Index).tUL
        End Get
        Set(ByVal value As Short)
            colTies.Item(Index).tUL = value
        End Set
    End Property
    Public Property Width1(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tWidth1
        End Get
        Set(ByVal value As Single)
            colTies.Item(Index).tWidth1 = value
        End Set
    End Property
    Public Property Width2(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tWidth2
        End Get
        Set(ByVal value As Single)
            colTies.Item(Index).tWidth2 = value
        End Set
    End Property
    Public Property X1t(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tX1
        End Get
        Set(ByVal value As Single)
            colTies.Item(Index).tX1 = value
        End Set
    End Property
    Public Property X2t(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tX2
        End Get
        Set(ByVal value As Single)
            colTies.Item(Index).tX2 = value
        End Set
    End Property
    Public Property Y1t(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tY1
        End Get
        Set(ByVal value As Single)
            colTies.Item(Index).tY1 = value
        End Set
    End Property
    Public Property Y2t(ByVal Index As Integer) As Single
        Get
            Return colTies.Item(Index).tY2
        End Get
        Set(ByVal value As Single)
            colTies.Item(Index).tY2 = value
        End Set
    End Property

    Public Sub Load(ByVal Index1 As Integer, ByVal Index2 As Integer, ByVal Canvas As PictureBox)
        Dim tie As Ties
        Dim objID As Integer

        ' The counter goes up before use, so each new tie gets the next number, which is both its
        ' tIndex and the key it is added under.
        MaxTieIndex += 1
        tie = New Ties : With tie
            objID = MaxTieIndex
            .tIndex = objID
            ' The tie must be in colTies before the setters below run, because each setter finds
            ' it there by objID.
            colTies.Add(tie, objID, , )
            AreaS(objID) = GetAreaNumber(Index1)  'Individual Note Array Index
            AreaE(objID) = GetAreaNumber(Index2)
            BeginStep(objID) = GetSteps(cNote.LocationY(Index1))
            Enabled(objID) = True
            NoteIndex1(objID) = Index1
            NoteIndex2(objID) = Index2
            Part(objID) = cNote.Voice(Index1)
            ' The first note records the tie in TieIndex and the second in TieIndexPre, so either
            ' end can find it; Delete clears both.
            cNote.TieIndex(Index1) = objID
            cNote.TieIndexPre(Index2) = objID
            ' Runs after the setters because Draw_Tie stores its geometry through the same
            ' properties, which need the tie already registered.
            Draw_Tie(objID, Index1, Index2, Canvas)
            SetEdit(True)
        End With
    End Sub

    Public Sub Delete(ByVal TieIndex As Integer, ByVal Canvas As PictureBox)
        Dim nt As Notes2 = Note

        ' The tie is only flagged off; its data stays reachable by the same index, so NoteIndex1
        ' and NoteIndex2 still work on the following lines.
        Enabled(TieIndex) = False
        nt.Note_Erase(NoteIndex1(TieIndex), False, Canvas)                      '   Erase Note Block
        nt.Note_Paste(NoteIndex1(TieIndex))


        nt.ChangeNotesColor(CurNoteIndex, nColorCurrent, Canvas)
        nt = Nothing
        ' Zero is the value written to mean the note has no tie.
        cNote.TieIndexPre(NoteIndex2(TieIndex)) = 0
        cNote.TieIndex(NoteIndex1(TieIndex)) = 0
        ' Assigning flagScore again and invalidating makes the PictureBox repaint from the updated
        ' backing image.
        Canvas.BackgroundImage = flagScore
        Canvas.Invalidate()
        SetEdit(True)
    End Sub

    Public Sub Draw_Tie(ByVal Index As Integer, ByVal Index1 As Integer, ByVal Index2 As Integer, ByVal Canvas As PictureBox)
        Dim degrees1, tieHeight As Single
        Dim X1, X2, Y1, Y2 As Single
        Dim arcX, arcY As Single
        Dim w As Single
        Dim tiePen As Pen

        X1 = cNote.LocationX(Index1)
        Y1 = cNote.LocationY(Index1)
        X2 = cNote.LocationX(Index2)
        Y2 = cNote.LocationY(Index2)

        tiePen = New Pen(Color.Black, 1)
        ' Odd voices give +1 and even voices give -1; voice 1 gives 1*2-1 = 1, voice 2 gives 0*2-1
        ' = -1. GDI+ sweeps positive angles clockwise with y pointing down, so +1 draws the lower
        ' half of the ellipse.
        Dim UL As Short = CShort((cNote.Voice(Index1) Mod 2) * 2 - 1)                 'Upward/Downward

        tieHeight = 30.0F
        w = X2 - X1
        ' The start angle shrinks as the tie widens: w = 100 gives 10 degrees and a sweep of 180 -
        ' 20 = 160. When w is 0 the Single division gives Infinity instead of raising an error,
        ' and a negative w gives negative angles.
        degrees1 = 1000.0F / w
        ' DrawArc takes the ellipse's bounding box, so the top is raised by half the height to
        ' center the ellipse on the first note's Y.
        arcX = X1 : arcY = Y1 - (tieHeight / 2)
        X1t(Index) = arcX : Y1t(Index) = arcY
        ULt(Index) = UL : Height(Index) = tieHeight
        ' Notes with equal Steps get one arc. Otherwise the tie is drawn in two pieces: one
        ' running right from the first note and one ending at the second note.
        If cNote.Steps(Index1) = cNote.Steps(Index2) Then
            flagGraphics.DrawArc(tiePen, arcX, arcY, w, tieHeight, degrees1 * UL, (180.0F - degrees1 * 2) * UL)
            Width1(Index) = w
            DegreeStart1(Index) = degrees1
            DegreeLength1(Index) = (180.0F - degrees1 * 2)
            '--- tie  1----
        Else
            MultiSteps(Index) = True
            ' The first piece runs from X1 to StepWidth + 20 and then 3/4 of a NoteWidth further.
            w = StepWidth + 20 - X1 + NoteWidth * 3 / 4
            degrees1 = 1000.0F / w
            flagGraphics.DrawArc(tiePen, arcX, arcY, w, tieHeight, degrees1 * UL, (180.0F - degrees1 * 2) * UL)
            Width1(Index) = w
            DegreeStart1(Index) = degrees1
            DegreeLength1(Index) = (180.0F - degrees1 * 2)
            '--- tie  1----
            Dim rr As New Rectangle(StepWidth + 20 + 1, Y1 - tieHeight, Canvas.Width - (StepWidth + 20), tieHeight * 2)
            ' The white band starts one pixel right of StepWidth + 20, covers tieHeight above and
            ' below Y1 and reaches the canvas edge, which cuts off the part of the first arc
            ' beyond that x.
            flagGraphics.FillRectangle(Brushes.White, rr)

            Dim EndArea As Short = NotesArea(X2, Y2)
            ' The second piece is sized from the x of the note area just before the one holding
            ' the second note.
            Dim LeftNoteX = NotesAreaX(EndArea - 1)

            w = StepWidth + 20 - LeftNoteX + NoteWidth * 3 / 4
            degrees1 = 1000.0F / w

            Dim radius = w / 2
            Dim wX = radius - NoteWidth * 3 / 4
            ' The sweep is the angle at which a circle of radius w/2 lies 3/4 NoteWidth inside the
            ' ellipse's right edge, minus 40. With w = 100 and NoteWidth = 20: radius 50, wX 35,
            ' acos(0.7) is about 45.57, giving about 5.57 degrees. If w is less than 3/4
            ' NoteWidth, wX/radius falls below -1 and Math.Acos returns NaN.
            Dim angR As Single = (Math.Acos(wX / radius)) * (180 / Math.PI) - 40

            ' The ellipse's right edge is placed at the second note's X.
            arcX = X2 - w : arcY = Y2 - (tieHeight / 2)
            flagGraphics.DrawArc(tiePen, arcX, arcY, w, tieHeight, degrees1 * UL, angR * UL)
            X2t(Index) = arcX : Y2t(Index) = arcY
            Width2(Index) = w
            DegreeStart2(Index) = degrees1
            DegreeLength2(Index) = angR
        End If
        ' Drawing so far went only to flagGraphics; reassigning the background and invalidating
        ' puts it on screen.
        Canvas.BackgroundImage = flagScore
        Canvas.Invalidate()
        tiePen.Dispose()
    End Sub
    ''' <summary>
    ''' Redraws a stored tie from its saved geometry without reading note positions, so it
    ''' reproduces the arcs exactly as the other overload stored them.
    ''' </summary>
    Public Sub Draw_Tie(ByVal Index As Integer, ByVal Canvas As PictureBox)
        Dim degrees1, degrees2, arcHeight As Single
        Dim X1, Y1 As Single
        Dim paint As System.Drawing.Graphics
        Dim w As Single
        Dim tiePen As Pen
        Dim UL = ULt(Index)

        tiePen = New Pen(Color.Black, 1)
        X1 = X1t(Index) : Y1 = Y1t(Index)

        w = Width1(Index) : arcHeight = Height(Index)
        degrees2 = DegreeStart1(Index) : degrees1 = DegreeLength1(Index)

        ' The arcs are drawn twice: on a Graphics from the control, which shows at once but is
        ' lost on the next repaint, and on flagGraphics, which keeps them in the backing image.
        paint = Canvas.CreateGraphics
        paint.DrawArc(tiePen, X1, Y1, w, arcHeight, degrees2 * UL, degrees1 * UL)
        flagGraphics.DrawArc(tiePen, X1, Y1, w, arcHeight, degrees2 * UL, degrees1 * UL)


        If MultiSteps(Index) Then
            ' Y1 here is the stored ellipse top, already half a height above the note, so
            ' subtracting another half gives the same band the other overload cleared above and
            ' below the note.
            Dim rr As New Rectangle(StepWidth + 20 + 1, Y1 - arcHeight / 2, Canvas.Width - (StepWidth + 20), arcHeight * 2)
            paint.FillRectangle(Brushes.White, rr)
            flagGraphics.FillRectangle(Brushes.White, rr)

            ' The second piece reuses Height and UL, because only one height and one direction are
            ' stored per tie.
            X1 = X2t(Index) : Y1 = Y2t(Index)

            w = Width2(Index) : arcHeight = Height(Index)
            degrees2 = DegreeStart2(Index) : degrees1 = DegreeLength2(Index)
            paint.DrawArc(tiePen, X1, Y1, w, arcHeight, degrees2 * UL, degrees1 * UL)
            flagGraphics.DrawArc(tiePen, X1, Y1, w, arcHeight, degrees2 * UL, degrees1 * UL)
        End If

        ' The Graphics from CreateGraphics and the pen are disposed here, because each call makes
        ' new ones.
        paint.Dispose()
        tiePen.Dispose()
    End Sub

End Class
