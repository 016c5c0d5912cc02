''' <summary>
''' One GL account line of the budget grid: its account, its cost center (0 for none) and whether it
''' is an income, an expense or another account. The grid keeps AccountTypes in its AccountType
''' column; totals add income and expense rows apart.
''' </summary>
Public Class AccountRow

    Public Enum AccountTypes
        Income = 0
        Expense = 1
        Other = 2
    End Enum

    Public Property AccountID As Integer
    Public Property CostCenterID As Integer
    Public Property AccountType As AccountTypes = AccountTypes.Other

End Class
