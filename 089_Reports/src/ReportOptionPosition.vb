''' <summary>
''' Holds the layout settings for one named control: its position, its indent, whether a line break
''' follows it (ReturnAfter) and whether it needs extra room. The constructor sets every field, so
''' the field defaults never survive construction. CompareTo orders instances by Position alone, so
''' sorting a list of them puts them in ascending position. Entries with equal positions compare as
''' 0, and List.Sort is not stable, so their relative order may change. A Nothing argument throws
''' NullReferenceException when its Position is read.
''' </summary>
Public Class ReportOptionPosition
    Implements IComparable(Of ReportOptionPosition)

    Private mControlName As String = ""
    Private mPosition As Integer = 0
    Private mIndent As Integer = 0
    Private mReturn As Boolean = True
    Private mRequireMoreSpace As Boolean

    Public Property ControlName() As String
        Get
            Return mControlName
        End Get
        Set(ByVal value As String)
            mControlName = value
        End Set
    End Property

    Public Property Position() As Integer
        Get
            Return mPosition
        End Get
        Set(ByVal value As Integer)
            mPosition = value
        End Set
    End Property

    Public Property Indent() As Integer
        Get
            Return mIndent
        End Get
        Set(ByVal value As Integer)
            mIndent = value
        End Set
    End Property

    Public Property ReturnAfter() As Boolean
        Get
            Return mReturn
        End Get
        Set(ByVal value As Boolean)
            mReturn = value
        End Set
    End Property

    Public Property RequireMoreSpace() As Boolean
        Get
            Return mRequireMoreSpace
        End Get
        Set(ByVal value As Boolean)
            mRequireMoreSpace = value
        End Set
    End Property

    Public Sub New(sControlName As String, iPosition As Integer, iIndent As Integer, bReturnAfter As Boolean, Optional bRequireMoreSpace As Boolean = False)
        mControlName = sControlName
        mPosition = iPosition
        mIndent = iIndent
        mReturn = bReturnAfter
        mRequireMoreSpace = bRequireMoreSpace
    End Sub

    Public Function CompareTo(other As Reports.ReportOptionPosition) As Integer Implements IComparable(Of Reports.ReportOptionPosition).CompareTo
        If mPosition > other.Position Then Return 1
        If mPosition < other.Position Then Return -1
        Return 0
    End Function
End Class
