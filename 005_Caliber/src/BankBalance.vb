''' <summary>
''' Holds three per-account values (an integer account key, a current balance and a total applied
''' amount) as read/write properties over private fields, with no validation, zero defaults and no
''' logic tying the balance to the applied total.
''' </summary>
Public Class BankBalance
    Private mAccountID As Integer
    Private mCurrentBalance As Decimal
    Private mTotalApplied As Decimal

    Public Sub New()
    End Sub

    Public Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Value As Integer)
            mAccountID = Value
        End Set
    End Property

    Public Property CurrentBalance() As Decimal
        Get
            Return mCurrentBalance
        End Get
        Set(ByVal Value As Decimal)
            mCurrentBalance = Value
        End Set
    End Property

    Public Property TotalApplied() As Decimal
        Get
            Return mTotalApplied
        End Get
        Set(ByVal Value As Decimal)
            mTotalApplied = Value
        End Set
    End Property
End Class
