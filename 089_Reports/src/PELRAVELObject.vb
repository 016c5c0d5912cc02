''' <summary>
''' Represents a cost center with its list of accounts, plus NetIncome and RENetIncome figures that
''' are set from outside. CostCenterTotal, PeriodCostCenterTotal and YTDCostCenterTotal each sum one
''' amount across the direct ChildAccounts only, using Total rather than CalculatedTotal, so child
''' accounts' own children are not included. A missing period entry adds nothing. GetChildAccount
''' returns the first account with the given ID, or Nothing. It reads the field directly, so a
''' lookup does not create the list. Every item in ChildAccounts must be a PELRAVELAccount, or these
''' loops' casts throw.
''' </summary>
Public Class PELRAVELObject

    Private mCostCenterName As String = ""
    Private mCostCenterID As Integer = 0
    Private mChildAccounts As ArrayList
    Private mNetIncome As Decimal = 0
    Private mRENetIncome As Decimal = 0

    Public Function GetChildAccount(ByVal AccountID As Integer) As PELRAVELAccount
        If mChildAccounts Is Nothing Then Return Nothing

        For Each sa As PELRAVELAccount In mChildAccounts
            If sa.AccountID = AccountID Then
                Return sa
            End If
        Next

        Return Nothing
    End Function
    Public Property CostCenterName() As [String]
        Get
            Return mCostCenterName
        End Get
        Set(value As [String])
            mCostCenterName = value
        End Set
    End Property

    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(value As Integer)
            mCostCenterID = value
        End Set
    End Property

    Public Property ChildAccounts() As ArrayList
        Get
            If mChildAccounts Is Nothing Then mChildAccounts = New ArrayList
            Return mChildAccounts
        End Get
        Set(value As ArrayList)
            mChildAccounts = value
        End Set
    End Property

    Public Function CostCenterTotal() As Decimal
        Dim dTot As New Decimal(0)
        For Each sa As PELRAVELAccount In ChildAccounts
            dTot += sa.Total
        Next

        Return dTot
    End Function

    Public Function PeriodCostCenterTotal(ByVal PeriodIndex As Integer) As Decimal
        Dim dTot As New Decimal(0)
        For Each sa As PELRAVELAccount In ChildAccounts
            Dim pa As PELRAVELPeriodAmounts = sa.GetPeriodAmount(PeriodIndex)
            If Not (pa Is Nothing) Then
                dTot += pa.Total
            End If
        Next

        Return dTot
    End Function

    Public Function YTDCostCenterTotal() As Decimal
        Dim dTot As New Decimal(0)
        For Each sa As PELRAVELAccount In ChildAccounts
            dTot += sa.YTDTotal
        Next

        Return dTot
    End Function
    Public Property NetIncome() As Decimal
        Get
            Return mNetIncome
        End Get
        Set(value As Decimal)
            mNetIncome = value
        End Set
    End Property
    Public Property RENetIncome() As Decimal
        Get
            Return mRENetIncome
        End Get
        Set(value As Decimal)
            mRENetIncome = value
        End Set
    End Property
End Class
