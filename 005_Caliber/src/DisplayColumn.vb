''' <summary>
''' Describes one grid column by name, display order and visibility, and is marked Serializable so
''' instances can be persisted by .NET serializers. CompareTo orders columns by DisplayOrder alone,
''' so sorting a list of them puts lower numbers first and leaves ties in no set order. ToString
''' returns the column name, which is what list controls display.
''' </summary>
<Serializable()>
Public Class DisplayColumn
    Implements IComparable

    Public Sub New()

    End Sub
    Public Sub New(colName As String, dispOrder As Integer, bvis As Boolean)
        mColumnName = colName
        mDisplayOrder = dispOrder
        mVisible = bvis
    End Sub

    Private mColumnName As String = ""
    Public Property ColumnName As String
        Get
            Return mColumnName
        End Get
        Set(value As String)
            mColumnName = value
        End Set
    End Property

    Private mDisplayOrder As Integer = 0
    Public Property DisplayOrder As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(value As Integer)
            mDisplayOrder = value
        End Set
    End Property

    Private mVisible As Boolean = False
    Public Property Visible As Boolean
        Get
            Return mVisible
        End Get
        Set(value As Boolean)
            mVisible = value
        End Set
    End Property


    Public Overrides Function ToString() As String
        Return mColumnName
    End Function

    ''' <summary>
    ''' Passing Nothing or an object of another type throws, because obj is cast to DisplayColumn
    ''' without a check.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

        If mDisplayOrder > CType(obj, DisplayColumn).DisplayOrder Then
            Return 1
        ElseIf mDisplayOrder < CType(obj, DisplayColumn).DisplayOrder Then
            Return -1
        Else
            Return 0
        End If
    End Function
End Class
