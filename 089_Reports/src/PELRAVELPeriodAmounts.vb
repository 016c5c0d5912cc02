''' <summary>
''' Holds one period's actual Total and BudgetTotal for an account; PELRAVELAccount.GetPeriodAmount
''' finds an entry by matching its PeriodIndex.
''' </summary>
Public Class PELRAVELPeriodAmounts

    Private mTotal As New Decimal(0)
    Private mBudgetTotal As New Decimal(0)
    Private mPeriodIndex As Integer = 0

    Public Property Total() As Decimal
        Get
            Return mTotal
        End Get
        Set(value As Decimal)
            mTotal = value
        End Set
    End Property
    Public Property BudgetTotal() As Decimal
        Get
            Return mBudgetTotal
        End Get
        Set(value As Decimal)
            mBudgetTotal = value
        End Set
    End Property

    Public Property PeriodIndex() As Integer
        Get
            Return mPeriodIndex
        End Get
        Set(value As Integer)
            mPeriodIndex = value
        End Set
    End Property

End Class
