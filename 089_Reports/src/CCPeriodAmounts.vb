''' <summary>
''' Holds one account's amount for a single period. CCAccount.GetPeriodAmount finds it by
''' PeriodIndex, and the first matching entry is the one returned.
''' </summary>
Public Class CCPeriodAmounts

    Private mTotal As Decimal = 0
    Private mPeriodIndex As Integer = 0

    Public Property Total() As Decimal
        Get
            Return mTotal
        End Get
        Set(ByVal Value As Decimal)
            mTotal = Value
        End Set
    End Property

    Public Property PeriodIndex() As Integer
        Get
            Return mPeriodIndex
        End Get
        Set(ByVal Value As Integer)
            mPeriodIndex = Value
        End Set
    End Property

End Class
