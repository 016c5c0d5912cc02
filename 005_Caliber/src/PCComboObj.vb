''' <summary>
''' An item for a list or combo box that shows its Text through ToString and carries an ID, an
''' amount total and a precedence. Sorting a collection of these orders the items by precedence
''' alone.
''' </summary>
Public Class PCComboObj
    Implements IComparable
    Private miID As Integer = 0
    Private mText As String = ""
    Private mTotal As Decimal = 0.0
    Private mPrecedence As Integer = 0
    Public Sub New(ByVal iID As Integer, ByVal sText As String, total As Decimal, precedence As Integer)
        miID = iID
        mText = sText
        mTotal = total
        mPrecedence = precedence
    End Sub

    Public Property AmountTotal() As Decimal
        Get
            Return mTotal
        End Get
        Set(ByVal value As Decimal)
            mTotal = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return miID
        End Get
        Set(ByVal Value As Integer)
            miID = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    ''' <summary>
    ''' Set only by the constructor, so an item's sort key cannot change after it is created.
    ''' </summary>
    Public ReadOnly Property Precedence As Integer
        Get
            Return mPrecedence
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return mText
    End Function

    ''' <summary>
    ''' Sorts in ascending order of Precedence. Equal precedence returns 0 whatever the ID or text.
    ''' obj must be a PCComboObj, or the cast throws.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If mPrecedence > CType(obj, PCComboObj).Precedence Then
            Return 1
        ElseIf mPrecedence < CType(obj, PCComboObj).Precedence Then
            Return -1
        Else
            Return 0
        End If
    End Function
End Class
