' Holds one account's figures for a report: current and year-to-date actual and budget amounts, a
' list of per-period amounts, and child accounts that form a tree. CalculatedTotal walks that tree
' to sum Total values. GetPeriodAmount looks up one period's entry by index, and the cost center
' totals in PELRAVELObject and PELRAVELCategory rely on it. Both lists are created on first read,
' so callers can add to them without creating them first. The display text depends on the flag
' passed to the constructor.
Imports Common_Objects
Public Class PELRAVELAccount

    Private mAccountID As Integer = 0
    Private mAccountName As String = ""
    Private mAccountNumber As String = ""
    Private mTotal As New Decimal(0)
    Private mYTDTotal As New Decimal(0)
    Private mBudgeted As New Decimal(0)
    Private mYTDBudgeted As New Decimal(0)
    Private mChildren As ArrayList
    Private mCostCenterID As Integer = 0

    Private mShowAccountNumber As Boolean = False

    ''' <summary>
    ''' Searched one item at a time by GetPeriodAmount; every item must be a PELRAVELPeriodAmounts,
    ''' or that loop's cast throws.
    ''' </summary>
    Private mARPeriodAmounts As ArrayList

    Public Sub New(ByVal bShowAccountNumber As Boolean)
        mShowAccountNumber = bShowAccountNumber
    End Sub
    Public Property PeriodAmounts() As ArrayList
        Get
            ' Created on first read so that loops over an unset list see an empty list instead of
            ' Nothing; setting the property to Nothing is undone the same way on the next read.
            If mARPeriodAmounts Is Nothing Then mARPeriodAmounts = New ArrayList
            Return mARPeriodAmounts
        End Get
        Set(value As ArrayList)
            mARPeriodAmounts = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the first entry whose PeriodIndex matches, or Nothing when none does. With entries
    ''' for indexes 1 and 3, asking for 2 gives Nothing, and the callers in PELRAVELObject and
    ''' PELRAVELCategory then add nothing for that account.
    ''' </summary>
    Public Function GetPeriodAmount(ByVal PeriodIndex As Integer) As PELRAVELPeriodAmounts
        For Each pa As PELRAVELPeriodAmounts In PeriodAmounts
            If pa.PeriodIndex = PeriodIndex Then
                Return pa
            End If
        Next

        Return Nothing
    End Function


    Public Property AccountID As Integer
        Get
            Return mAccountID
        End Get
        Set(value As Integer)
            mAccountID = value
        End Set
    End Property


    Public Property AccountName As String
        Get
            Return mAccountName
        End Get
        Set(value As String)
            mAccountName = value
        End Set
    End Property


    Public Property AccountNumber As String
        Get
            Return mAccountNumber
        End Get
        Set(value As String)
            mAccountNumber = value
        End Set
    End Property
    Public Property ChildAccounts() As ArrayList
        Get
            If mChildren Is Nothing Then mChildren = New ArrayList
            Return mChildren
        End Get
        Set(value As ArrayList)
            mChildren = value
        End Set
    End Property

    Public Property Total() As Decimal
        Get
            Return mTotal
        End Get
        Set(value As Decimal)
            mTotal = value
        End Set
    End Property

    Public Property YTDTotal() As Decimal
        Get
            Return mYTDTotal
        End Get
        Set(value As Decimal)
            mYTDTotal = value
        End Set
    End Property

    Public Property Budgeted() As Decimal
        Get
            Return mBudgeted
        End Get
        Set(value As Decimal)
            mBudgeted = value
        End Set
    End Property

    Public Property YTDBudgeted() As Decimal
        Get
            Return mYTDBudgeted
        End Get
        Set(value As Decimal)
            mYTDBudgeted = value
        End Set
    End Property

    ''' <summary>
    ''' Recursive: this account's own Total plus each child's CalculatedTotal. Every item in
    ''' ChildAccounts must be a PELRAVELAccount, or the loop's cast throws.
    ''' </summary>
    Public ReadOnly Property CalculatedTotal() As Decimal
        Get
            Dim tot As New Decimal(0)
            For Each cra As PELRAVELAccount In ChildAccounts
                tot += cra.CalculatedTotal
            Next

            ' The account's own Total is added after its subtree, so every level counts. A parent
            ' with Total 10 whose children total 5 and 7 gives 22.
            tot += mTotal

            Return tot
        End Get
    End Property

    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(value As Integer)
            mCostCenterID = value
        End Set
    End Property

    ''' <summary>
    ''' With the flag set, number "4000" and name "Sales" give "4000 - Sales"; otherwise the result
    ''' is just "Sales".
    ''' </summary>
    Public Overrides Function ToString() As String
        If mShowAccountNumber Then
            Return mAccountNumber & " - " & mAccountName
        Else
            Return mAccountName
        End If
    End Function
End Class
