''' <summary>
''' Two list-item classes that pair an integer ID with display text and return that text from
''' ToString, so list controls show the text. ComboImportObj also carries two untyped slots,
''' ObjectTag and DataRows, which start as Nothing and change only through their properties.
''' ComboObj takes an optional tag in its constructor. It is sortable by text through IComparable.
''' </summary>
Public Class ComboImportObj
    Private mText As String = ""
    Private mID As Integer = 0
    Private mTag As Object = Nothing
    Private mDataRows As Object = Nothing

    Public Sub New(iID As Integer, sText As String)
        mText = sText
        mID = iID
    End Sub
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Public Property ObjectTag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property
    Public Property DataRows() As Object
        Get
            Return mDataRows
        End Get
        Set(ByVal value As Object)
            mDataRows = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return mText
    End Function
End Class

Public Class ComboObj
    Implements IComparable(Of ComboObj)

    Private miID As Integer
    Private mText As String
    Private mTag As Object
    Public Sub New(ByVal iID As Integer, ByVal sText As String)
        miID = iID
        mText = sText
    End Sub
    Public Sub New(ByVal iID As Integer, ByVal sText As String, ByVal oTag As Object)
        miID = iID
        mText = sText
        mTag = oTag
    End Sub
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return miID
        End Get
        Set(ByVal value As Integer)
            miID = value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return mText
    End Function

    ''' <summary>
    ''' Orders by Text with String.CompareTo, which is culture-sensitive and ignores ID. Sorting a
    ''' List(Of ComboObj) therefore lists items alphabetically by their text, and the instance being
    ''' compared must have non-Nothing Text.
    ''' </summary>
    Public Function CompareTo(other As ComboObj) As Integer Implements IComparable(Of ComboObj).CompareTo
        Return Me.Text.CompareTo(other.Text)
    End Function
End Class
