''' <summary>
''' Holds one refund entry as an amount, a description and an untyped Tag, each a plain property
''' over its own backing field, with no validation.
''' </summary>
Public Class RefundLine
    ''' <summary>
    ''' Starts at zero, and the setter accepts any Decimal, negative values included.
    ''' </summary>
    Private mAmount As Decimal = CDec(0)
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal value As Decimal)
            mAmount = value
        End Set
    End Property
    ''' <summary>
    ''' Stores any object the caller assigns and returns it unchanged.
    ''' </summary>
    Private mTag As Object = Nothing
    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property
    Private mDescription As String = ""
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property
End Class
