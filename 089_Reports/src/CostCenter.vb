''' <summary>
''' Holds one cost center's accounts and works out its totals from them. It also stores four net
''' income figures, which are kept as they are set and not computed from the accounts.
''' CostCenterTotal, PeriodCostCenterTotal and YTDCostCenterTotal sum every CCAccount in
''' ChildAccounts without filtering by category. CCCategory does that filtering when it needs a
''' figure for one category, and CCPrimaryType adds these totals across its cost centers.
''' </summary>
Public Class CostCenter

    Private mCostCenterName As String = ""
    Private mCostCenterID As Integer = 0
    ''' <summary>
    ''' The lookup and total methods read each element as a CCAccount.
    ''' </summary>
    Private mChildAccounts As System.Collections.ArrayList

    Private mOperatingNetIncome As Decimal = 0
    Private mOperatingRENetIncome As Decimal = 0
    Private mReserveNetIncome As Decimal = 0
    Private mReserveRENetIncome As Decimal = 0

    ''' <summary>
    ''' Returns the first child whose AccountID matches, or Nothing. It reads the field directly, so
    ''' when no list exists yet it returns Nothing without creating one, unlike ChildAccounts.
    ''' </summary>
    Public Function GetChildAccount(ByVal AccountID As Integer) As CCAccount

        If mChildAccounts Is Nothing Then Return Nothing

        Dim child As CCAccount
        For Each child In mChildAccounts
            If child.AccountID = AccountID Then
                Return child
            End If
        Next

        Return Nothing

    End Function


#Region "Properties"
    '******************************************************************************************
    ' Name: CostCenter
    ' Summary: The Name of the CostCenter
    ' Created: 01.27.05    Updated:     
    '******************************************************************************************
    Public Property CostCenterName() As String
        Get
            Return mCostCenterName
        End Get
        Set(ByVal Value As String)
            mCostCenterName = Value
        End Set
    End Property


    '******************************************************************************************
    ' Name: CostCenter
    ' Summary: The ID of the CostCenter
    ' Created: 01.27.05    Updated:     
    '******************************************************************************************
    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property

    '******************************************************************************************
    ' Name: CostCenter
    ' Summary: An ArrayList containing the child accounts
    ' Created: 01.27.05    Updated:     
    '******************************************************************************************
    Public Property ChildAccounts() As System.Collections.ArrayList
        Get
            If mChildAccounts Is Nothing Then
                mChildAccounts = New System.Collections.ArrayList
            End If
            Return mChildAccounts
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            mChildAccounts = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds each child's own Total only. A child's nested accounts are left out, unlike in
    ''' CCAccount.CalculatedTotal.
    ''' </summary>
    Public Function CostCenterTotal() As Decimal

        Dim dec As Decimal = 0
        Dim acct As CCAccount

        For Each acct In ChildAccounts
            dec += acct.Total
        Next

        Return dec

    End Function

    ''' <summary>
    ''' Adds the amount for PeriodIndex from each child, and a child without that period adds 0. For
    ''' example, one child with 20 for period 3 and one with no period 3 entry give 20.
    ''' </summary>
    Public Function PeriodCostCenterTotal(ByVal PeriodIndex As Integer) As Decimal

        Dim dec As Decimal = 0

        For Each acct As CCAccount In Me.ChildAccounts
            Dim PeriodAmounts As CCPeriodAmounts = acct.GetPeriodAmount(PeriodIndex)

            If Not PeriodAmounts Is Nothing Then
                dec += PeriodAmounts.Total
            End If
        Next
        Return dec
    End Function

    Public Function YTDCostCenterTotal() As Decimal
        Dim Total As Decimal = 0
        Dim acct As CCAccount
        For Each acct In ChildAccounts
            Total += acct.YTDTotal
        Next
        Return Total
    End Function

    Public Property OperatingNetIncome() As Decimal
        Get
            Return mOperatingNetIncome
        End Get
        Set(ByVal Value As Decimal)
            mOperatingNetIncome = Value
        End Set
    End Property

    Public Property OperatingRENetIncome() As Decimal
        Get
            Return mOperatingRENetIncome
        End Get
        Set(ByVal Value As Decimal)
            mOperatingRENetIncome = Value
        End Set
    End Property

    Public Property ReserveNetIncome() As Decimal
        Get
            Return mReserveNetIncome
        End Get
        Set(ByVal Value As Decimal)
            mReserveNetIncome = Value
        End Set
    End Property

    Public Property ReserveRENetIncome() As Decimal
        Get
            Return mReserveRENetIncome
        End Get
        Set(ByVal Value As Decimal)
            mReserveRENetIncome = Value
        End Set
    End Property

    ''' <summary>
    ''' Operating plus reserve; for example, 1,000 and -200 give 800.
    ''' </summary>
    Public ReadOnly Property TotalNetIncome As Decimal
        Get
            Return mOperatingNetIncome + mReserveNetIncome
        End Get
    End Property

    ''' <summary>
    ''' The same sum, taken over the two RE figures.
    ''' </summary>
    Public ReadOnly Property TotalRENetIncome As Decimal
        Get
            Return mOperatingRENetIncome + mReserveRENetIncome
        End Get
    End Property

#End Region
End Class
