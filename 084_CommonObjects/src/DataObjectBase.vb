''' <summary>
''' Abstract base for data objects that stores a creation time and a fully-loaded flag, and requires
''' subclasses to supply LoadFull, which returns a Boolean and passes back a message through erMsg,
''' plus their own IsFullyLoaded and CreationDate properties.
''' </summary>
Public MustInherit Class DataObjectBase
    Private mCreationDate As Date
    Private mFullyLoaded As Boolean = False

    Public Sub New(dCreationTime As Date)
        mCreationDate = dCreationTime
    End Sub

    Public Property ObjectCreationDate() As Date
        Get
            Return Me.mCreationDate
        End Get
        Set(ByVal value As Date)
            Me.mCreationDate = Value
        End Set
    End Property
    Public Property FullyLoaded() As Boolean
        Get
            Return Me.mFullyLoaded
        End Get
        Set(ByVal value As Boolean)
            Me.mFullyLoaded = value
        End Set
    End Property
    Public MustOverride Function LoadFull(Optional ByRef erMsg As String = "") As Boolean
    Public MustOverride Property IsFullyLoaded() As Boolean
    Public MustOverride Property CreationDate

End Class
