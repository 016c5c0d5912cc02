''' <summary>
''' Holds one client's name, ID and total amount for an ACH batch as a plain data object with no
''' logic of its own; a new instance starts with ID 0, an empty name and a zero total.
''' </summary>
Public Class ACHClientBatch
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mTotalAmount As Decimal = 0

    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property ClientName As String
        Get
            Return mClientName
        End Get
        Set(value As String)
            mClientName = value
        End Set
    End Property
    Public Property TotalAmount As Decimal
        Get
            Return mTotalAmount
        End Get
        Set(value As Decimal)
            mTotalAmount = value
        End Set
    End Property

    Sub New()

    End Sub


End Class
