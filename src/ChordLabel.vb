''' <summary>
''' A label that carries the area, bar, beat and step count it was made for, all fixed at
''' construction along with a default left edge and width. Its settable properties hold a chord
''' index, colours for a check display, an enabled flag, a half-cadence flag, a lock and an X/Y
''' location pair. Each label takes a sequence number from the shared counter MaxChordLabelIndex,
''' which is separate from the counter used by chord boxes.
''' </summary>
Public Class ChordLabel
    Inherits Label
    Private LArea As Integer
    Private LBar As Integer
    Private LBeat As Integer
    ''' <summary>
    ''' These colours are only stored; setting them does not change the label's own BackColor or
    ''' ForeColor.
    ''' </summary>
    Private LCheckBackColor As Color
    Private LCheckForeColor As Color
    Private LChordIndex As Integer
    ''' <summary>
    ''' The Left and Width given to the constructor are only recorded here as Single values; the
    ''' constructor does not move or size the control with them.
    ''' </summary>
    Private LDefaultLeft As Single
    Private LDefaultWidth As Single
    Private LEnabled As Boolean
    Private LHalfCadence As Boolean
    Private LIndex As Integer
    Private LLocationX As Single
    Private LLocationY As Single
    ''' <summary>
    ''' This field is an Integer behind a Boolean property, so setting True stores -1, setting False
    ''' stores 0, and the getter reads any nonzero value as True.
    ''' </summary>
    Private LLocked As Integer
    Private LSteps As Integer
    Private LString As String
    Private LInteger As Integer
    Private LSingle As Single
    Private LBol As Boolean
    Public ReadOnly Property Area() As Integer
        Get
            Return LArea
        End Get
    End Property
    Public ReadOnly Property Bar() As Integer
        Get
            Return LBar
        End Get
    End Property
    Public ReadOnly Property Beat() As Integer
        Get
            Return LBeat
        End Get
    End Property
    Public Property CheckBackColor() As Color
        Get
            Return LCheckBackColor
        End Get
        Set(ByVal value As Color)
            LCheckBackColor = value
        End Set
    End Property
    Public Property CheckForeColor() As Color
        Get
            Return LCheckForeColor
        End Get
        Set(ByVal value As Color)
            LCheckForeColor = value
        End Set
    End Property

    Public Property ChordIndex() As Integer
        Get
            Return LChordIndex
        End Get
        Set(ByVal value As Integer)
            LChordIndex = value
        End Set
    End Property
    Public ReadOnly Property DefaultLeft() As Single
        Get
            Return LDefaultLeft
        End Get
    End Property
    Public ReadOnly Property DefaultWidth() As Single
        Get
            Return LDefaultWidth
        End Get
    End Property
    Public Property EnabledChordBox() As Boolean
        Get
            Return LEnabled
        End Get
        Set(ByVal value As Boolean)
            LEnabled = value
        End Set
    End Property

    Public Property HalfCadence() As Boolean
        Get
            Return LHalfCadence
        End Get
        Set(ByVal value As Boolean)
            LHalfCadence = value
        End Set
    End Property
    Public ReadOnly Property Index() As Integer
        Get
            Return LIndex
        End Get
    End Property
    Public Property LocationX() As Single
        Get
            Return LLocationX
        End Get

        Set(ByVal value As Single)
            LLocationX = value
        End Set
    End Property
    Public Property LocationY() As Single
        Get
            Return LLocationY
        End Get

        Set(ByVal value As Single)
            LLocationY = value
        End Set
    End Property
    Public Property Locked() As Boolean
        Get
            Return LLocked
        End Get
        Set(ByVal value As Boolean)
            LLocked = value
        End Set
    End Property
    Public ReadOnly Property Steps() As Integer
        Get
            Return LSteps
        End Get
    End Property
    Public Sub New(ByVal Area As Integer, ByVal Bar As Integer, ByVal Beat As Integer, ByVal Steps As Integer, ByVal Left As Single, ByVal Width As Single)
        MyBase.New()
        LArea = Area
        LBar = Bar
        LBeat = Beat
        LSteps = Steps
        LDefaultLeft = Left
        LDefaultWidth = Width
        ' The counter is raised before use, so labels are numbered in the order they are built,
        ' each one past the counter's previous value.
        MaxChordLabelIndex += 1
        LIndex = MaxChordLabelIndex
        ' Every new label starts with EnabledChordBox True, so it stays set until a caller assigns
        ' False.
        EnabledChordBox = True
    End Sub
End Class
