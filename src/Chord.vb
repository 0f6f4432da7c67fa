' Holds one chord's data: per-note MIDI values and stave positions, up to three names, a group, a
' cadenza value, minor and tension settings, and an enabled flag. Every property only reads these
' fields except Enabled, which callers can also set.
Partial Public Class Chord
    Private cIndex As String
    Private cInvert As Short
    Private cName As String
    ''' <summary>
    ''' Declared with upper bound 8, so this and cPosition each hold nine entries, indices 0 to 8.
    ''' </summary>
    Private cNote(8) As Short 'Stores Midi note value that is to be played
    Private cPosition(8) As Short 'Stores Stave location (d1 = 0 then increases for each higher note)
    Private cGroup As Short
    Private cCadenza As Short
    Private cEnabled As Boolean
    Private cChordName1 As String
    Private cChordName2 As String
    Private cChordName3 As String
    Private cMinor As Boolean
    Private cTensions As Short
    Private colChordsMJ As Collection = New Collection
    Private colChordsMn As Collection = New Collection

    '*****NOTE***** Chord(0)=Base Note From which chord was built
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
    Public ReadOnly Property Name() As String
        Get
            Name = cName
        End Get
    End Property
    ''' <summary>
    ''' Being Default, chord(i) returns cNote(i) boxed as Object; an index outside 0 to 8 throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property Note(ByVal Index As Short) As Object
        Get
            Note = cNote(Index)
        End Get
    End Property
    Public ReadOnly Property Position(ByVal Index As Short) As Object
        Get
            Position = cPosition(Index)
        End Get
    End Property
    Public ReadOnly Property Group() As String
        Get
            ' The Short group is converted to text, so a group of 3 is returned as "3".
            Group = CStr(cGroup)
        End Get
    End Property
    Public ReadOnly Property Cadenza() As Short
        Get
            Cadenza = cCadenza
        End Get
    End Property
    Public Property Enabled() As Boolean
        Get
            Enabled = cEnabled
        End Get
        Set(ByVal Value As Boolean)
            cEnabled = Value
        End Set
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
    Public ReadOnly Property Minor() As Short
        Get
            ' CShort turns True into -1 and False into 0, not 1 and 0.
            Minor = CShort(cMinor)
        End Get
    End Property
    Public ReadOnly Property Tensions() As Integer
        Get
            ' The Short field widens to Integer without loss.
            Tensions = cTensions
        End Get
    End Property
End Class
