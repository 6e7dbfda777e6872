''' <summary>
''' Holds one note's data in public fields. Every field is also exposed through an indexed property,
''' and that property reads and writes the element colNotes(Index) rather than the current instance.
''' Because of this, any clsNotes object works as an accessor for whichever note sits at the given
''' index, and a note's own fields change through these properties only when it is that element.
''' Area is the default property, so obj(i) reads or writes the same value as obj.Area(i). The
''' constructor records the caller's index in nIndex and raises the shared NotesCount once per
''' construction.
''' </summary>
Public Class clsNotes
    Public nArea As Integer
    Public nAreaForBar As Short
    Public nBar As Integer
    Public nBeat As Short
    Public nDot As Short
    Public nDuration As Single
    Public nEnabled As Boolean
    Public nFixedVoice As Boolean
    Public nHeight As Single
    ''' <summary>
    ''' The constructor sets this field, and NoteIndex exposes it read-only. Because the field is
    ''' public, it can still be overwritten directly.
    ''' </summary>
    Public nIndex As Integer
    Public nLayer As Integer
    Public nLinkItem As Integer
    Public nLinkOther As Integer
    Public nLinkValue As Short
    ''' <summary>
    ''' The note's coordinates are Single, matching the LocationX and LocationY values kept by
    ''' ChordLabel.
    ''' </summary>
    Public nLocationX As Single
    Public nLocationY As Single
    Public nLocked As Boolean
    Public nNotesName As String
    Public nPitchNumber As Short
    Public nPosition As Short
    Public nSlide As Single
    Public nSteps As Integer
    Public nTag As String
    Public nTieIndex As Integer
    Public nTieIndexPre As Integer
    Public nVisible As Boolean
    Public nVoice As Short
    ''' <summary>
    ''' These fields are reached through Int1, Int2, Sing1, Sing2, Text1, Text2, Bol1 and Bol2,
    ''' which address colNotes(Index) like every other property here.
    ''' </summary>
    Public nInt1 As Integer
    Public nInt2 As Integer
    Public nSing1 As Single
    Public nSing2 As Single
    ''' <summary>
    ''' In a VB.NET declaration with a shared As clause, every name gets that type, so nText1 and
    ''' nText2 are both String.
    ''' </summary>
    Public nText1, nText2 As String
    Public nBol1, nBol2 As Boolean


    ''' <summary>
    ''' Default lets callers omit the property name. For a clsNotes x, x(3) = 2 sets
    ''' colNotes(3).nArea to 2, exactly as x.Area(3) = 2 would.
    ''' </summary>
    Default Property Area(ByVal Index As Integer) As Integer
        Get
            ' Each get and set looks up colNotes(Index) again, so this object holds no reference
            ' to the element between calls.
            Area = colNotes(Index).nArea
        End Get
        Set(ByVal Value As Integer)
            colNotes(Index).nArea = Value
        End Set
    End Property

    Property AreaForBar(ByVal Index As Integer) As Short
        Get
            AreaForBar = colNotes(Index).nAreaForBar
        End Get
        Set(ByVal Value As Short)
            colNotes(Index).nAreaForBar = Value
        End Set
    End Property

    Property Bar(ByVal Index As Integer) As Integer
        Get
            Bar = colNotes(Index).nBar
        End Get
        Set(ByVal Value As Integer)
            colNotes(Index).nBar = Value
        End Set
    End Property

    Property Beat(ByVal Index As Integer) As Short
        Get
            Beat = colNotes(Index).nBeat
        End Get
        Set(ByVal Value As Short)
            colNotes(Index).nBeat = Value
        End Set
    End Property

    ''' <summary>
    ''' The name is returned exactly as stored, so a note whose name was never assigned yields
    ''' Nothing.
    ''' </summary>
    Property NotesName(ByVal Index As Integer) As String
        Get
            NotesName = colNotes(Index).nNotesName
        End Get
        Set(ByVal Value As String)
            colNotes(Index).nNotesName = Value
        End Set
    End Property

    Property Dot(ByVal Index As Integer) As Short
        Get
            Dot = colNotes(Index).nDot
        End Get
        Set(ByVal Value As Short)
            colNotes(Index).nDot = Value
        End Set
    End Property

    Property Duration(ByVal Index As Integer) As Single
        Get
            Duration = colNotes(Index).nDuration
        End Get
        Set(ByVal value As Single)
            colNotes(Index).nDuration = value
        End Set
    End Property

    ''' <summary>
    ''' The class inherits nothing, so Enabled, Visible and Locked are plain data flags with no
    ''' effect on any control.
    ''' </summary>
    Property Enabled(ByVal Index As Integer) As Boolean
        Get
            Enabled = colNotes(Index).nEnabled
        End Get
        Set(ByVal value As Boolean)
            colNotes(Index).nEnabled = value
        End Set
    End Property

    Property FixedVoice(ByVal Index As Integer) As Boolean
        Get
            FixedVoice = colNotes(Index).nFixedVoice
        End Get
        Set(ByVal Value As Boolean)
            colNotes(Index).nFixedVoice = Value
        End Set
    End Property

    Property Height(ByVal Index As Integer) As Single
        Get
            Height = colNotes(Index).nHeight
        End Get
        Set(ByVal value As Single)
            colNotes(Index).nHeight = value
        End Set
    End Property

    Property Locked(ByVal Index As Integer) As Boolean
        Get
            Locked = colNotes(Index).nLocked
        End Get
        Set(ByVal value As Boolean)
            colNotes(Index).nLocked = value
        End Set
    End Property

    ''' <summary>
    ''' The value comes from the nIndex of the element found at Index. NoteIndex(i) therefore equals
    ''' i only if that element was constructed with i.
    ''' </summary>
    ReadOnly Property NoteIndex(ByVal Index As Integer) As Integer
        Get
            NoteIndex = colNotes(Index).nIndex
        End Get
    End Property

    Property Layer(ByVal Index As Integer) As Integer
        Get
            Layer = colNotes(Index).nLayer
        End Get
        Set(ByVal value As Integer)
            colNotes(Index).nLayer = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing ties LinkItem, LinkOther and LinkValue together; each setter writes its one field
    ''' only.
    ''' </summary>
    Property LinkItem(ByVal Index As Integer) As Integer
        Get
            LinkItem = colNotes(Index).nLinkItem
        End Get
        Set(ByVal Value As Integer)
            colNotes(Index).nLinkItem = Value
        End Set
    End Property

    Property LinkOther(ByVal Index As Integer) As Integer
        Get
            LinkOther = colNotes(Index).nLinkOther
        End Get
        Set(ByVal Value As Integer)
            colNotes(Index).nLinkOther = Value
        End Set
    End Property

    Property LinkValue(ByVal Index As Integer) As Short
        Get
            LinkValue = colNotes(Index).nLinkValue
        End Get
        Set(ByVal Value As Short)
            colNotes(Index).nLinkValue = Value
        End Set
    End Property

    Property LocationX(ByVal Index As Integer) As Single
        Get
            LocationX = colNotes(Index).nLocationX
        End Get
        Set(ByVal Value As Single)
            colNotes(Index).nLocationX = Value
        End Set
    End Property

    Property LocationY(ByVal Index As Integer) As Single
        Get
            LocationY = colNotes(Index).nLocationY
        End Get
        Set(ByVal Value As Single)
            colNotes(Index).nLocationY = Value
        End Set
    End Property

    Property PitchNumber(ByVal Index As Integer) As Short
        Get
            PitchNumber = colNotes(Index).nPitchNumber
        End Get
        Set(ByVal Value As Short)
            colNotes(Index).nPitchNumber = Value
        End Set
    End Property

    Property Position(ByVal Index As Integer) As Short
        Get
            Position = colNotes(Index).nPosition
        End Get
        Set(ByVal Value As Short)
            colNotes(Index).nPosition = Value
        End Set
    End Property

    Property Slide(ByVal Index As Integer) As Single
        Get
            Slide = colNotes(Index).nSlide
        End Get
        Set(ByVal value As Single)
            colNotes(Index).nSlide = value
        End Set
    End Property

    Property Tag(ByVal Index As Integer) As String
        Get
            Tag = colNotes(Index).nTag
        End Get
        Set(ByVal value As String)
            colNotes(Index).nTag = value
        End Set
    End Property

    Property Visible(ByVal Index As Integer) As Boolean
        Get
            Visible = colNotes(Index).nVisible
        End Get
        Set(ByVal Value As Boolean)
            colNotes(Index).nVisible = Value
        End Set
    End Property

    Property Voice(ByVal Index As Integer) As Short
        Get
            Voice = colNotes(Index).nVoice
        End Get
        Set(ByVal Value As Short)
            colNotes(Index).nVoice = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is Short over an Integer field. A Short written here widens without loss, but a
    ''' value stored straight into nSteps must fall within -32768 to 32767 to be read back.
    ''' </summary>
    Property Steps(ByVal Index As Integer) As Short
        Get
            Steps = colNotes(Index).nSteps
        End Get
        Set(ByVal Value As Short)
            colNotes(Index).nSteps = Value
        End Set
    End Property

    ''' <summary>
    ''' TieIndex and TieIndexPre are independent stored integers. No setter here updates the other
    ''' note of a pair, so any pairing between notes is kept up by callers.
    ''' </summary>
    Property TieIndex(ByVal Index As Integer) As Integer
        Get
            TieIndex = colNotes(Index).nTieIndex
        End Get
        Set(ByVal Value As Integer)
            colNotes(Index).nTieIndex = Value
        End Set
    End Property

    Property TieIndexPre(ByVal Index As Integer) As Integer
        Get
            TieIndexPre = colNotes(Index).nTieIndexPre
        End Get
        Set(ByVal Value As Integer)
            colNotes(Index).nTieIndexPre = Value
        End Set
    End Property

    Property Int1(ByVal Index As Integer) As Integer
        Get
            Int1 = colNotes(Index).nInt1
        End Get
        Set(ByVal value As Integer)
            colNotes(Index).nInt1 = value
        End Set
    End Property

    Property Int2(ByVal Index As Integer) As Integer
        Get
            Int2 = colNotes(Index).nInt2
        End Get
        Set(ByVal value As Integer)
            colNotes(Index).nInt2 = value
        End Set
    End Property

    Property Sing1(ByVal Index As Integer) As Single
        Get
            Sing1 = colNotes(Index).nSing1
        End Get
        Set(ByVal value As Single)
            colNotes(Index).nSing1 = value
        End Set
    End Property

    Property Sing2(ByVal Index As Integer) As Single
        Get
            Sing2 = colNotes(Index).nSing2
        End Get
        Set(ByVal value As Single)
            colNotes(Index).nSing2 = value
        End Set
    End Property

    Property Text1(ByVal Index As Integer) As String
        Get
            Text1 = colNotes(Index).nText1
        End Get
        Set(ByVal value As String)
            colNotes(Index).nText1 = value
        End Set
    End Property

    Property Text2(ByVal Index As Integer) As String
        Get
            Text2 = colNotes(Index).nText2
        End Get
        Set(ByVal value As String)
            colNotes(Index).nText2 = value
        End Set
    End Property

    Property Bol1(ByVal Index As Integer) As Boolean
        Get
            Bol1 = colNotes(Index).nBol1
        End Get
        Set(ByVal value As Boolean)
            colNotes(Index).nBol1 = value
        End Set
    End Property

    Property Bol2(ByVal Index As Integer) As Boolean
        Get
            Bol2 = colNotes(Index).nBol2
        End Get
        Set(ByVal value As Boolean)
            colNotes(Index).nBol2 = value
        End Set
    End Property


    ''' <summary>
    ''' Only nIndex is set here. Every other field starts at its type default (0, False or Nothing)
    ''' until assigned.
    ''' </summary>
    Sub New(ByVal Index As Integer)
        nIndex = Index
        ' NotesCount rises once per construction and no code here lowers it. It therefore counts
        ' every object created, including one built only to reach the indexed properties.
        NotesCount += 1
    End Sub
End Class
