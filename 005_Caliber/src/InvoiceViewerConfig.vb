' Holds the serializable settings of an invoice viewer: a default filter name, a selection type, a
' since-date and since-days window, auto-load flags, a secondary sort and a filter by contact
' type. The type filter is kept as a list of integer codes, and FilterTypeString turns it into
' seven per-type flag characters on first read, caching the result. Both the FilterTypes getter
' and setter clear that cache, so any list a caller fetched and then changed is reflected on the
' next read of the string.
Imports DevExpress.XtraBars

Imports APClasses
Imports CommonClasses
Imports AlmeVo.xNullFunctions

<System.Serializable()> _
Public Class InvoiceViewerConfig
    ''' <summary>
    ''' None = 0 marks that no secondary sort applies. The explicit values keep stored settings
    ''' pointing at the same sort if members are reordered.
    ''' </summary>
    Public Enum InvSecondarySorts
        None = 0
        Payee = 1
        InvoiceNumber = 2
        InvoiceDate = 3
        DueDate = 4
        PostingDate = 5
        Status = 6
        Amount = 7
    End Enum

    ''' <summary>
    ''' Defaults apply to each new instance, and mSinceDate takes the date on which the instance is
    ''' created.
    ''' </summary>
    Private mDefaultFilter As String = "Ready to Pay"
    Private mSelectionType As Integer = 0

    Private mSinceDate As Date = Today
    Private mSinceDays As Integer = 90
    Private mTurnOffAutoLoad As Boolean = True
    Private mExcludeHomeFromAutoLoad As Boolean = True
    Private mSecondarySort As InvSecondarySorts = InvSecondarySorts.None

    ''' <summary>
    ''' mFilterTypeString caches the flag string, and an empty value means it must be rebuilt. A
    ''' built string always has seven characters, so it can never be mistaken for the empty marker.
    ''' </summary>
    Private mFilterByType As Boolean = False
    Private mFilterTypeString As String = ""
    Private mFilterTypes As New ArrayList

    ''' <summary>
    ''' These seven flags are scratch state written only while the flag string is rebuilt. Their
    ''' order matches the character order of FilterTypeString and the codes 0 to 6.
    ''' </summary>
    Private mManager As Boolean = False
    Private mManagerAssistant As Boolean = False
    Private mARContact As Boolean = False
    Private mAPContact As Boolean = False
    Private mDelinquencyContact As Boolean = False
    Private mArchitecturalContact As Boolean = False
    Private mInspector As Boolean = False


    Public Property DefaultFilter() As String
        Get
            Return mDefaultFilter
        End Get
        Set(ByVal Value As String)
            mDefaultFilter = Value
        End Set
    End Property

    Public Property SelectionType() As Integer
        Get
            Return mSelectionType
        End Get
        Set(ByVal Value As Integer)
            mSelectionType = Value
        End Set
    End Property
    Public Property TurnOfAutoLoad() As Boolean
        Get
            Return (mTurnOffAutoLoad)
        End Get
        Set(ByVal Value As Boolean)
            mTurnOffAutoLoad = Value
        End Set
    End Property
    Public Property ExcludeHomeFromAutoLoad() As Boolean
        Get
            Return (mExcludeHomeFromAutoLoad)
        End Get
        Set(ByVal Value As Boolean)
            mExcludeHomeFromAutoLoad = Value
        End Set
    End Property

    Public Property SinceDate() As Date
        Get
            Return mSinceDate
        End Get
        Set(ByVal Value As Date)
            mSinceDate = Value
        End Set
    End Property

    Public Property SinceDays() As Integer
        Get
            Return mSinceDays
        End Get
        Set(ByVal Value As Integer)
            mSinceDays = Value
        End Set
    End Property

    Public Property SecondarySort() As InvSecondarySorts
        Get
            Return mSecondarySort
        End Get
        Set(ByVal Value As InvSecondarySorts)
            mSecondarySort = Value
        End Set
    End Property

    Public Property FilterByType() As Boolean
        Get
            Return (mFilterByType)
        End Get
        Set(ByVal Value As Boolean)
            mFilterByType = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds only when the cache is empty, so repeated reads after one rebuild return the same
    ''' string without walking the list.
    ''' </summary>
    Public ReadOnly Property FilterTypeString() As String
        Get
            If mFilterTypeString = "" Then
                ' A setter call with Nothing leaves no list, so an empty one is created and the
                ' result is seven unset flags.
                If mFilterTypes Is Nothing Then
                    mFilterTypes = New ArrayList
                End If

                ' Every flag is cleared first so a type removed from the list since the last
                ' rebuild does not stay set.
                mManager = False
                mManagerAssistant = False
                mARContact = False
                mAPContact = False
                mDelinquencyContact = False
                mArchitecturalContact = False
                mInspector = False

                Dim iType As Integer
                ' Each list element is converted to Integer. Codes outside 0 to 6 are ignored, and
                ' duplicates just set the same flag again.
                For Each iType In mFilterTypes
                    Select Case iType
                        Case 0
                            mManager = True
                        Case 1
                            mManagerAssistant = True
                        Case 2
                            mARContact = True
                        Case 3
                            mAPContact = True
                        Case 4
                            mDelinquencyContact = True
                        Case 5
                            mArchitecturalContact = True
                        Case 6
                            mInspector = True
                    End Select
                Next
                ' Each flag becomes one character, from manager through inspector, and Math.Abs
                ' drops the sign because VB converts True to -1. For a list {0, 3}, only positions
                ' one and four carry the set value.
                mFilterTypeString = (Math.Abs(iNull(mManager, 0, True))).ToString & _
                                    (Math.Abs(iNull(mManagerAssistant, 0, True))).ToString & _
                                    (Math.Abs(iNull(mARContact, 0, True))).ToString & _
                                    (Math.Abs(iNull(mAPContact, 0, True))).ToString & _
                                    (Math.Abs(iNull(mDelinquencyContact, 0, True))).ToString & _
                                    (Math.Abs(iNull(mArchitecturalContact, 0, True))).ToString & _
                                    (Math.Abs(iNull(mInspector, 0, True))).ToString
            End If
            Return (mFilterTypeString)
        End Get
    End Property

    Public Property FilterTypes() As ArrayList
        Get
            ' The cache is cleared on every read because the returned ArrayList is the live list
            ' and callers can add or remove codes through it.
            mFilterTypeString = ""
            If mFilterTypes Is Nothing Then
                mFilterTypes = New ArrayList
            End If
            Return (mFilterTypes)
        End Get
        Set(ByVal Value As ArrayList)
            mFilterTypeString = ""
            mFilterTypes = Value
        End Set
    End Property
End Class
