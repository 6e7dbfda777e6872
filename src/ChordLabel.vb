' A Label subclass that pairs one chord box control with its musical position (area, bar, beat,
' steps) and its layout defaults. Position, default left and default width are fixed by the
' constructor and are read-only afterwards. Colors, chord index, the half-cadence flag, lock
' state, the enabled flag and the Single coordinates can be changed at any time. Each new instance
' takes its Index from the shared counter MaxChordLabelIndex, so labels are numbered in creation
' order.
Imports System.Drawing

Public Class ChordLabel
    Inherits Label
    Dim LArea As Integer
    Dim LBar As Integer
    Dim LBeat As Integer
    ''' <summary>
    ''' The check colors start as Color.Empty until assigned, and setting them leaves the inherited
    ''' BackColor and ForeColor unchanged.
    ''' </summary>
    Dim LCheckBackColor As Color
    Dim LCheckForeColor As Color
    Dim LChordIndex As Integer
    ''' <summary>
    ''' The constructor stores the default left and width here only; it does not apply them to the
    ''' inherited Left or Width, so the control is not resized by them.
    ''' </summary>
    Dim LDefaultLeft As Single
    Dim LDefaultWidth As Single
    ''' <summary>
    ''' This is a data flag of its own, separate from the inherited Control.Enabled.
    ''' </summary>
    Dim LEnabled As Boolean
    Dim LHalfCadence As Boolean
    Dim LIndex As Integer
    ''' <summary>
    ''' These coordinates are kept as Single beside the inherited integer Location, and setting them
    ''' does not move the control.
    ''' </summary>
    Dim LLocationX As Single
    Dim LLocationY As Single
    ''' <summary>
    ''' Lock state is kept as an Integer, and the Locked property converts it in both directions.
    ''' </summary>
    Dim LLocked As Integer
    Dim LSteps As Integer
    Dim LString As String
    Dim LInteger As Integer
    Dim LSingle As Single
    Dim LBol As Boolean

    ReadOnly Property Area() As Integer
        Get
            Area = LArea
        End Get
    End Property

    ReadOnly Property Bar() As Integer
        Get
            Bar = LBar
        End Get
    End Property

    ReadOnly Property Beat() As Integer
        Get
            Beat = LBeat
        End Get
    End Property

    Property CheckBackColor() As Color
        Get
            CheckBackColor = LCheckBackColor
        End Get
        Set(ByVal value As Color)
            LCheckBackColor = value
        End Set
    End Property

    Property CheckForeColor() As Color
        Get
            CheckForeColor = LCheckForeColor
        End Get
        Set(ByVal value As Color)
            LCheckForeColor = value
        End Set
    End Property

    Property ChordIndex() As Integer
        Get
            ChordIndex = LChordIndex
        End Get
        Set(ByVal value As Integer)
            LChordIndex = value
        End Set
    End Property

    ReadOnly Property DefaultLeft() As Single
        Get
            DefaultLeft = LDefaultLeft
        End Get
    End Property

    ReadOnly Property DefaultWidth() As Single
        Get
            DefaultWidth = LDefaultWidth
        End Get
    End Property

    Property EnabledChordBox() As Boolean
        Get
            EnabledChordBox = LEnabled
        End Get
        Set(ByVal value As Boolean)
            LEnabled = value
        End Set
    End Property

    Property HalfCadence() As Boolean
        Get
            HalfCadence = LHalfCadence
        End Get
        Set(ByVal value As Boolean)
            LHalfCadence = value
        End Set
    End Property

    ReadOnly Property Index() As Integer
        Get
            Index = LIndex
        End Get
    End Property

    Property LocationX() As Single
        Get
            LocationX = LLocationX
        End Get
        Set(ByVal Value As Single)
            LLocationX = Value
        End Set
    End Property

    Property LocationY() As Single
        Get
            LocationY = LLocationY
        End Get
        Set(ByVal Value As Single)
            LLocationY = Value
        End Set
    End Property

    Property Locked() As Boolean
        Get
            ' CBool maps any nonzero value to True, so the -1 written for True reads back as True
            ' and 0 reads back as False.
            Locked = CBool(LLocked)
        End Get
        Set(ByVal value As Boolean)
            ' CInt(True) is -1 and CInt(False) is 0.
            LLocked = CInt(value)
        End Set
    End Property

    ReadOnly Property Steps() As Integer
        Get
            Steps = LSteps
        End Get
    End Property

    Sub New(ByVal Area As Integer, ByVal Bar As Integer, ByVal Beat As Integer, ByVal Steps As Integer, _
            ByVal Left As Single, ByVal Width As Single)
        LArea = Area
        LBar = Bar
        LBeat = Beat
        LSteps = Steps
        LDefaultLeft = Left
        LDefaultWidth = Width
        ' The shared counter is incremented before it is read, so from a start of 0 the first
        ' label gets Index 1 and the second gets 2.
        MaxChordLabelIndex += 1
        LIndex = MaxChordLabelIndex
        ' The flag is set through the property rather than the field; without this line LEnabled
        ' would start as False.
        EnabledChordBox = True
    End Sub
End Class
