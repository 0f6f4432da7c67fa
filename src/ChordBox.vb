''' <summary>
''' A combo box that records the score area and step count it was made for, a chord index, a lock
''' flag and a sequence number taken from the shared counter MaxChordBoxIndex. Area, Steps and Index
''' are fixed by the constructor, while ChordIndex and Locked can be set at any time.
''' </summary>
Public Class ChordBox
    Inherits ComboBox
    Private bArea As Integer
    Private bChordIndex As Integer
    Private bIndex As Integer
    Private bLocked As Boolean
    Private bSteps As Integer
    Public ReadOnly Property Area() As Integer
        Get
            Return bArea
        End Get
    End Property
    Public Property ChordIndex() As Integer
        Get
            Return bChordIndex
        End Get
        Set(ByVal value As Integer)
            bChordIndex = value
        End Set
    End Property
    Public ReadOnly Property Index() As Integer
        Get
            Return bIndex
        End Get
    End Property
    Public Property Locked() As Boolean
        Get
            Return bLocked
        End Get

        Set(ByVal value As Boolean)
            bLocked = value
        End Set
    End Property
    Public ReadOnly Property Steps() As Integer
        Get
            Return bSteps
        End Get
    End Property
    Public Sub New(ByVal Area As Integer, ByVal Steps As Integer)
        MyBase.New()
        ' The counter is raised before it is read, so each new box gets one more than the previous
        ' value and no two boxes built here share an Index; nothing in this class lowers it.
        MaxChordBoxIndex += 1
        bIndex = MaxChordBoxIndex
        bArea = Area
        bSteps = Steps
    End Sub
End Class
