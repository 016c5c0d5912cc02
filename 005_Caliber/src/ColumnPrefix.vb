''' <summary>
''' Serializable holder pairing a column name with a prefix string and an IfNotExists flag; the
''' class only stores these three values and applies nothing itself. The one-argument constructor
''' sets only the column name, so Prefix stays Nothing.
''' </summary>
<Serializable> _
Public Class ColumnPrefix
    Private mColumnName As String
    Private mPrefix As String
    ''' <summary>
    ''' Starts as True in both constructors until the property setter changes it.
    ''' </summary>
    Private mIfNotExists As Boolean = True

#Region "Properties"
    Public Property ColumnName As String
        Get
            Return mColumnName
        End Get
        Set(value As String)
            mColumnName = value
        End Set
    End Property

    Public Property Prefix As String
        Get
            Return mPrefix
        End Get
        Set(value As String)
            mPrefix = value
        End Set
    End Property

    Public Property IfNotExists As Boolean
        Get
            Return mIfNotExists
        End Get
        Set(value As Boolean)
            mIfNotExists = value
        End Set
    End Property
#End Region

    Public Sub New()

    End Sub

    Public Sub New(cName As String)
        mColumnName = cName
    End Sub

End Class
