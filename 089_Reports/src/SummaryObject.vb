''' <summary>
''' Holds budget and actual figures for inflows, expenses, starting balance and gain/loss, and
''' derives net, cash balance and variance values from them. NetBudget is InflowBudget minus
''' ExpenseBudget. NetActual negates InflowActual first, so an actual inflow of -500 with an expense
''' of 300 gives 200. The cash balances add the separately set GainLoss values to the starting
''' balances and do not use the net figures. MoreLess is the actual cash balance minus the budget
''' cash balance; for example, 1,200 minus 1,000 gives 200.
''' </summary>
Public Class SummaryObject
    Private mInflowBudget As Decimal = 0
    Private mInflowActual As Decimal = 0
    Private mExpenseBudget As Decimal = 0
    Private mExpenseActual As Decimal = 0
    Private mStartingBalanceBudget As Decimal = 0
    Private mStartingBalanceActual As Decimal = 0
    Private mGLBudget As Decimal = 0
    Private mGLActual As Decimal = 0

    Public Property InflowBudget() As Decimal
        Get
            Return mInflowBudget
        End Get
        Set(value As Decimal)
            mInflowBudget = value
        End Set
    End Property

    Public Property InflowActual() As Decimal
        Get
            Return mInflowActual
        End Get
        Set(value As Decimal)
            mInflowActual = value
        End Set
    End Property

    Public Property ExpenseBudget() As Decimal
        Get
            Return mExpenseBudget
        End Get
        Set(value As Decimal)
            mExpenseBudget = value
        End Set
    End Property

    Public Property ExpenseActual() As Decimal
        Get
            Return mExpenseActual
        End Get
        Set(value As Decimal)
            mExpenseActual = value
        End Set
    End Property

    Public Property StartingBalanceBudget() As Decimal
        Get
            Return mStartingBalanceBudget
        End Get
        Set(value As Decimal)
            mStartingBalanceBudget = value
        End Set
    End Property
    Public Property StartingBalanceActual() As Decimal
        Get
            Return mStartingBalanceActual
        End Get
        Set(value As Decimal)
            mStartingBalanceActual = value
        End Set
    End Property

    Public ReadOnly Property NetBudget() As Decimal
        Get
            Return mInflowBudget - mExpenseBudget
        End Get
    End Property

    Public ReadOnly Property NetActual() As Decimal
        Get
            Return (mInflowActual * -1) - mExpenseActual
        End Get
    End Property

    Public Property GainLossBudget() As Decimal
        Get
            Return mGLBudget
        End Get
        Set(value As Decimal)
            mGLBudget = value
        End Set
    End Property

    Public Property GainLossActual() As Decimal
        Get
            Return mGLActual
        End Get
        Set(value As Decimal)
            mGLActual = value
        End Set
    End Property

    Public ReadOnly Property CashBalanceBudget() As Decimal
        Get
            Return GainLossBudget + mStartingBalanceBudget
        End Get
    End Property

    Public ReadOnly Property CashBalanceActual() As Decimal
        Get
            Return GainLossActual + mStartingBalanceActual
        End Get
    End Property

    Public ReadOnly Property MoreLess() As Decimal
        Get
            Return CashBalanceActual - CashBalanceBudget
        End Get
    End Property

End Class
