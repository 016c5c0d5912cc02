''' <summary>
''' Holds one account's amounts within a cost center: current and year-to-date totals, budgets,
''' per-period amounts and nested child accounts. PeriodAmounts and ChildAccounts create their lists
''' the first time they are read, so they return Nothing only if a caller assigns Nothing through
''' the setter. CostCenter and CCCategory read Total, YTDTotal and GetPeriodAmount to build their
''' sums. ToString gives the display label.
''' </summary>
Public Class CCAccount

#Region "Variables"
    Private mAccountID As Integer = 0
    Private mAccountName As String = ""
    Private mAccountNumber As String = ""
    Private mTotal As Decimal = 0
    Private mYTDTotal As Decimal = 0
    Private mBudgeted As Decimal = 0
    Private mYTDBudgeted As Decimal = 0
    Private mChildren As System.Collections.ArrayList
    Private mCostCenterID As Integer = 0
    ''' <summary>
    ''' Set once in the constructor; it decides whether ToString puts the account number before the
    ''' name.
    ''' </summary>
    Private mShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Holds CCPeriodAmounts items, which GetPeriodAmount searches by PeriodIndex.
    ''' </summary>
    Private mARPeriodAmounts As System.Collections.ArrayList
    Private mCategoryID As Integer = 0
#End Region

#Region "Constructor"
    Public Sub New(ByVal bShowAccountNumber As Boolean)
        mShowAccountNumber = bShowAccountNumber
    End Sub

#End Region

    Public Property PeriodAmounts() As System.Collections.ArrayList
        Get
            If mARPeriodAmounts Is Nothing Then
                mARPeriodAmounts = New System.Collections.ArrayList
            End If
            Return mARPeriodAmounts
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            mARPeriodAmounts = Value
        End Set
    End Property

    ''' <summary>
    ''' Searches the list in order and returns the first item whose PeriodIndex matches, or Nothing
    ''' if none does. Callers such as CostCenter.PeriodCostCenterTotal skip Nothing, so a missing
    ''' period counts as zero. Each item is cast to CCPeriodAmounts, so the list must hold only that
    ''' type.
    ''' </summary>
    Public Function GetPeriodAmount(ByVal PeriodIndex As Integer) As CCPeriodAmounts

        Dim Period As CCPeriodAmounts
        For Each Period In Me.PeriodAmounts
            If Period.PeriodIndex = PeriodIndex Then Return Period
        Next

        Return Nothing
    End Function

#Region "Properties"
    Public Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Value As Integer)
            mAccountID = Value
        End Set
    End Property

    Public Property AccountName() As String
        Get
            Return mAccountName
        End Get
        Set(ByVal Value As String)
            mAccountName = Value
        End Set
    End Property

    Public Property AccountNumber() As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal Value As String)
            mAccountNumber = Value
        End Set
    End Property

    Public Property ChildAccounts() As System.Collections.ArrayList
        Get
            If mChildren Is Nothing Then
                mChildren = New System.Collections.ArrayList
            End If
            Return mChildren
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
            mChildren = Value
        End Set
    End Property

    Public Property Total() As Decimal
        Get
            Return mTotal
        End Get
        Set(ByVal Value As Decimal)
            mTotal = Value
        End Set
    End Property

    Public Property YTDTotal() As Decimal
        Get
            Return mYTDTotal
        End Get
        Set(ByVal Value As Decimal)
            mYTDTotal = Value
        End Set
    End Property

    Public Property Budgeted() As Decimal
        Get
            Return mBudgeted
        End Get
        Set(ByVal Value As Decimal)
            mBudgeted = Value
        End Set
    End Property

    Public Property YTDBudgeted() As Decimal
        Get
            Return mYTDBudgeted
        End Get
        Set(ByVal Value As Decimal)
            mYTDBudgeted = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds each child's CalculatedTotal, reading the children as Common_Objects.ReportAccount,
    ''' then adds this account's own Total. For example, children of 10 and 5 with an own Total of 3
    ''' give 18. With no children the result is just Total.
    ''' </summary>
    Public ReadOnly Property CalculatedTotal() As Decimal
        Get
            Dim Total As Decimal = 0

            For Each acct As Common_Objects.ReportAccount In ChildAccounts
                Total += acct.CalculatedTotal
            Next
            Return Total + mTotal

        End Get
    End Property

    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property

    Public Property CategoryID() As Integer
        Get
            Return mCategoryID
        End Get
        Set(ByVal Value As Integer)
            mCategoryID = Value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Gives "number - name" when the object was built with bShowAccountNumber True, for example
    ''' "4000 - Rent". Otherwise it gives the name alone.
    ''' </summary>
    Public Overloads Overrides Function ToString() As String
        If mShowAccountNumber Then
            Return mAccountNumber & " - " & mAccountName
        Else
            Return mAccountName
        End If
    End Function
#End Region
End Class
