''' <summary>
''' Keeps the data of one note in public fields, and also lets any instance act as an accessor for
''' the shared collection Module1.colNotes. Every indexed property ignores the instance's own fields
''' and instead reads or writes the same-named field of the element at Index in colNotes, so a call
''' on one object can change a different object. The constructor records the given index and
''' increments the global NotesCount, but does not place the object in colNotes, so the caller has
''' to add it there before the indexed properties can reach it. Fields never assigned keep their
''' type defaults: zero, False, or Nothing for the strings.
''' </summary>
Public Class clsNotes
    Public nArea As Integer 'ï`ñÚî‘çÜ
    ''' <summary>
    ''' Because this is the default property, a bare index lands here: for an instance x, x(5) = 2
    ''' means x.Area(5) = 2 and writes nArea on the element at 5 in colNotes, leaving x.nArea
    ''' unchanged unless x is that element. An index that colNotes does not hold fails in the
    ''' collection lookup, not in this class.
    ''' </summary>
    Default Public Property Area(ByVal Index As Integer) As Integer
        Get
            ' Each get does a fresh colNotes lookup and caches nothing, so a value changed through
            ' the public field or through another instance shows up on the next read.
            Return Module1.colNotes(Index).nArea
        End Get
        Set(ByVal Value As Integer)

            Module1.colNotes(Index).nArea = Value
        End Set
    End Property
    Public nAreaForBar As Short
    ''' <summary>
    ''' Works like Area: Index picks the note, and the Short value is stored as given with no range
    ''' check.
    ''' </summary>
    Public Property AreaForBar(ByVal Index As Integer) As Short
        Get
            Return Module1.colNotes(Index).nAreaForBar
        End Get
        Set(ByVal value As Short)
            Module1.colNotes(Index).nAreaForBar = value
        End Set
    End Property
    Public nBar As Integer 'è¨è„îré`
    Public Property Bar(ByVal Index As Integer) As Integer
        Get
            Return Module1.colNotes(Index).nBar
        End Get
        Set(ByVal Value As Integer)

            Module1.colNotes(Index).nBar = Value
        End Set
    End Property
    Public nBeat As Short
    Public Property Beat(ByVal Index As Integer) As Short
        Get
            Return Module1.colNotes(Index).nBeat
        End Get
        Set(ByVal value As Short)

            Module1.colNotes(Index).nBeat = value
        End Set
    End Property
    Public nNotesName As String
    ''' <summary>
    ''' The string fields start as Nothing, so reading NotesName, Tag, Text1 or Text2 for a note
    ''' that was never assigned returns Nothing, and callers should allow for that before calling
    ''' string members on the result.
    ''' </summary>
    Public Property NotesName(ByVal Index As Integer) As String
        Get
            Return Module1.colNotes(Index).nNotesName

        End Get
        Set(ByVal Value As String)
            Module1.colNotes(Index).nNotesName = Value

        End Set
    End Property
    Public nDot As Short 'ì_ÅÅ1Åè§ÅÅ2Åïç≠âπ
    Public Property Dot(ByVal Index As Integer) As Short
        Get
            Return Module1.colNotes(Index).nDot
        End Get
        Set(ByVal Value As Short)

            Module1.colNotes(Index).nDot = Value
        End Set
    End Property
    Public nDuration As Single
    Public Property Duration(ByVal Index As Integer) As Single
        Get
            Return Module1.colNotes(Index).nDuration
        End Get
        Set(ByVal value As Single)

            Module1.colNotes(Index).nDuration = value
        End Set
    End Property
    Public nEnabled As Boolean  'åªç›çÏê¨ø
    Public Property Enabled(ByVal Index As Integer) As Boolean
        Get
            Return Module1.colNotes(Index).nEnabled
        End Get
        Set(ByVal value As Boolean)

            Module1.colNotes(Index).nEnabled = value
        End Set
    End Property
    Public nFixedVoice As Boolean
    Public Property FixedVoice(ByVal Index As Integer) As Boolean
        Get
            Return Module1.colNotes(Index).nFixedVoice
        End Get
        Set(ByVal Value As Boolean)

            Module1.colNotes(Index).nFixedVoice = Value
        End Set
    End Property
    Public nHeight As Single
    Public Property Height(ByVal Index As Integer) As Single
        Get
            Return Module1.colNotes(Index).nHeight
        End Get
        Set(ByVal value As Single)

            Module1.colNotes(Index).nHeight = value
        End Set
    End Property
    ''' <summary>
    ''' None of the setters here look at nLocked, nEnabled or nVisible. Values are stored whatever
    ''' those flags hold, so any locking, disabling or hiding has to be enforced by the code that
    ''' calls these properties.
    ''' </summary>
    Public nLocked As Boolean                   'ÉçÉbÉNÅmï€åÏÅn
    Public Property Locked(ByVal Index As Integer) As Boolean
        Get
            Return Module1.colNotes(Index).nLocked
        End Get
        Set(ByVal value As Boolean)

            Module1.colNotes(Index).nLocked = value
        End Set
    End Property
    Public nIndex As Integer  'âπïïî‘çÜÅÅJÉåÉNÉVÉáÉìÉï∫Å[É~ÉìÉOëŒâû
    ''' <summary>
    ''' This property is read-only, so none of the indexed properties can change the number the
    ''' constructor stored. The public field nIndex can still be assigned directly.
    ''' </summary>
    Public ReadOnly Property NoteIndex(ByVal Index As Integer) As Integer
        Get
            Return Module1.colNotes(Index).nIndex
        End Get
    End Property
    Public nLayer As Integer                    'ÉåÉCÉÑÅ[îΩâfÉt
    Public Property Layer(ByVal Index As Integer) As Integer
        Get
            Return Module1.colNotes(Index).nLayer
        End Get
        Set(ByVal value As Integer)

            Module1.colNotes(Index).nLayer = value
        End Set
    End Property
    Public nLinkItem As Integer  'óòópé“Åꉽñ⁄ÉçÅ[ÉãÉã(âπïïI/Fåﬁï)
    Public Property LinkItem(ByVal Index As Integer) As Integer
        Get
            Return Module1.colNotes(Index).nLinkItem
        End Get
        Set(ByVal value As Integer)

            Module1.colNotes(Index).nLinkItem = value
        End Set
    End Property
    Public nLinkOther As Integer 'óòópé“ÅꁈîsâπèàóùÉtÉâÉO
    Public Property LinkOther(ByVal Index As Integer) As Integer
        Get
            Return Module1.colNotes(Index).nLinkOther
        End Get
        Set(ByVal value As Integer)

            Module1.colNotes(Index).nLinkOther = value
        End Set
    End Property
    Public nLinkValue As Short
    Public Property LinkValue(ByVal Index As Integer) As Short
        Get
            Return Module1.colNotes(Index).nLinkValue
        End Get
        Set(ByVal value As Short)

            Module1.colNotes(Index).nLinkValue = value
        End Set
    End Property
    Public nLocationX As Single 'Xç¿ïWÅmÉsÉNÉZÉããÛç§å≈íËÅn
    Public Property LocationX(ByVal Index As Integer) As Single
        Get
            Return Module1.colNotes(Index).nLocationX
        End Get
        Set(ByVal Value As Single)

            Module1.colNotes(Index).nLocationX = Value
        End Set
    End Property
    Public nLocationY As Single
    Public Property LocationY(ByVal Index As Integer) As Single
        Get
            Return Module1.colNotes(Index).nLocationY
        End Get
        Set(ByVal Value As Single)

            Module1.colNotes(Index).nLocationY = Value
        End Set
    End Property
    Public nPitchNumber As Short
    Public Property PitchNumber(ByVal Index As Integer) As Short
        Get
            Return Module1.colNotes(Index).nPitchNumber
        End Get
        Set(ByVal Value As Short)

            Module1.colNotes(Index).nPitchNumber = Value
        End Set
    End Property
    Public nPosition As Short 'ï\é¶ç¿ïWÅmãì`éÆÉçÅ`ÉãÅ~ÉsÉNÉZÉãÉxÅ[ÉXÅn
    Public Property Position(ByVal Index As Integer) As Short
        Get
            Return Module1.colNotes(Index).nPosition
        End Get
        Set(ByVal Value As Short)

            Module1.colNotes(Index).nPosition = Value
        End Set
    End Property
    Public nSlide As Single
    Public Property Slide(ByVal Index As Integer) As Single
        Get
            Return Module1.colNotes(Index).nSlide
        End Get
        Set(ByVal value As Single)

            Module1.colNotes(Index).nSlide = value
        End Set
    End Property
    Public nSteps As Integer
    ''' <summary>
    ''' The Steps property is typed Short while nSteps is Integer. The setter widens any Short
    ''' without loss, but the getter narrows. For example, if nSteps is set to 40000 directly on the
    ''' field, that value is above 32767, so under Visual Basic's default overflow checking reading
    ''' Steps throws OverflowException. Values from -32768 to 32767 come back unchanged.
    ''' </summary>
    Public Property Steps(ByVal Index As Integer) As Short
        Get
            Return Module1.colNotes(Index).nSteps
        End Get
        Set(ByVal Value As Short)

            Module1.colNotes(Index).nSteps = Value
        End Set
    End Property
    Public nTag As String
    Public Property Tag(ByVal Index As Integer) As String
        Get
            Return Module1.colNotes(Index).nTag
        End Get
        Set(ByVal value As String)

            Module1.colNotes(Index).nTag = value
        End Set
    End Property
    ''' <summary>
    ''' TieIndex and TieIndexPre hold plain integers. Nothing here checks that they name an element
    ''' that exists in colNotes, so code that follows them as indexes should check them first.
    ''' </summary>
    Public nTieIndex As Integer 'É^ÉCêÊ
    Public Property TieIndex(ByVal Index As Integer) As Integer
        Get
            Return Module1.colNotes(Index).nTieIndex
        End Get
        Set(ByVal Value As Integer)

            Module1.colNotes(Index).nTieIndex = Value
        End Set
    End Property
    Public nTieIndexPre As Integer 'É^ÉCï˚å¸ê˘ë±
    Public Property TieIndexPre(ByVal Index As Integer) As Integer
        Get
            Return Module1.colNotes(Index).nTieIndexPre
        End Get
        Set(ByVal Value As Integer)

            Module1.colNotes(Index).nTieIndexPre = Value
        End Set
    End Property
    Public nVisible As Boolean
    Public Property Visible(ByVal Index As Integer) As Boolean
        Get
            Return Module1.colNotes(Index).nVisible
        End Get
        Set(ByVal Value As Boolean)

            Module1.colNotes(Index).nVisible = Value
        End Set
    End Property
    Public nVoice As Short  'ÉpÅ[ÉgÅ`ÉåÉCÉÑÅ[ÅˆÇŒÇÁèàóùÅ@ïKóvÅH
    Public Property Voice(ByVal Index As Integer) As Short
        Get
            Return Module1.colNotes(Index).nVoice
        End Get
        Set(ByVal Value As Short)

            Module1.colNotes(Index).nVoice = Value
        End Set
    End Property
    ''' <summary>
    ''' Int1, Int2, Sing1, Sing2, Text1, Text2, Bol1 and Bol2 are forwarded to colNotes exactly like
    ''' the named fields. This class gives them no meaning of its own.
    ''' </summary>
    Public nInt1 As Integer
    Public Property Int1(ByVal Index As Integer) As Integer
        Get
            Return Module1.colNotes(Index).nInt1
        End Get
        Set(ByVal value As Integer)

            Module1.colNotes(Index).nInt1 = value
        End Set
    End Property
    Public nInt2 As Integer
    Public Property Int2(ByVal Index As Integer) As Integer
        Get
            Return Module1.colNotes(Index).nInt2
        End Get
        Set(ByVal value As Integer)

            Module1.colNotes(Index).nInt2 = value
        End Set
    End Property
    Public nSing1 As Single
    Public Property Sing1(ByVal Index As Integer) As Single
        Get
            Return Module1.colNotes(Index).nSing1
        End Get
        Set(ByVal value As Single)

            Module1.colNotes(Index).nSing1 = value
        End Set
    End Property
    Public nSing2 As Single
    Public Property Sing2(ByVal Index As Integer) As Single
        Get
            Return Module1.colNotes(Index).nSing2
        End Get
        Set(ByVal value As Single)

            Module1.colNotes(Index).nSing2 = value
        End Set
    End Property
    Public nText1 As String
    Public Property Text1(ByVal Index As Integer) As String
        Get
            Return Module1.colNotes(Index).nText1
        End Get
        Set(ByVal value As String)

            Module1.colNotes(Index).nText1 = value
        End Set
    End Property
    Public nText2 As String
    Public Property Text2(ByVal Index As Integer) As String
        Get
            Return Module1.colNotes(Index).nText2
        End Get
        Set(ByVal value As String)

            Module1.colNotes(Index).nText2 = value
        End Set
    End Property
    Public nBol1 As Boolean
    Public Property Bol1(ByVal Index As Integer) As Boolean
        Get
            Return Module1.colNotes(Index).nBol1
        End Get
        Set(ByVal value As Boolean)

            Module1.colNotes(Index).nBol1 = value
        End Set
    End Property
    Public nBol2 As Boolean
    Public Property Bol2(ByVal Index As Integer) As Boolean
        Get
            Return Module1.colNotes(Index).nBol2
        End Get
        Set(ByVal value As Boolean)

            Module1.colNotes(Index).nBol2 = value
        End Set
    End Property
    ''' <summary>
    ''' Index is only stored here. It is not checked against colNotes, so two objects may be built
    ''' with the same number.
    ''' </summary>
    Public Sub New(ByVal Index As Integer) 'ÉRÉìÉXÉgÉâÉNÉ^
        nIndex = Index
        ' NotesCount goes up on every construction and nothing in this class lowers it. It
        ' therefore counts objects created, which can be more than the number of elements in
        ' colNotes if an object is built but never added.
        NotesCount += 1
    End Sub
End Class
