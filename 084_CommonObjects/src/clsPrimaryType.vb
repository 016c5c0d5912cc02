''' <summary>
''' Builds a three-level report structure: a PrimaryType groups Category objects, and each Category
''' groups ReportAccount objects that may themselves nest child accounts. GetCategory sorts incoming
''' DataRows into categories by name, creating them on first use, and callers then add accounts to
''' the returned category's ChildAccounts. Totals are not stored at the upper levels; each read
''' walks the lists again, so values reflect the current children. The Grand properties only hold
''' figures set from outside. IncomeComparisonAccount is a separate flat holder for an account with
''' its year-to-date items.
''' </summary>
Public Class PrimaryType
    Private mName As String = ""
    Private mCategories As ArrayList
    Private mTotal As Decimal = 0
    Private mYTDTotal As Decimal = 0
    Sub New(ByVal sname As String)
        mName = sname
    End Sub
    ''' <summary>
    ''' Names match after trimming and lowercasing, so a row with " Payroll " finds an existing
    ''' "payroll" category, while a new category keeps the row's name untrimmed. A blank name first
    ''' writes "Other" into the caller's DataRow, so all such rows share one "Other" category and
    ''' the row itself is changed. The search is linear over Categories.
    ''' </summary>
    Public Function GetCategory(ByVal dr As DataRow) As Category
        If AlmeVo.xNullFunctions.sNull(dr("CategoryName")) = "" Then
            dr("CategoryName") = "Other"
        End If
        For Each c As Category In Categories
            If c.CategoryName.Trim.ToLower = AlmeVo.xNullFunctions.sNull(dr("CategoryName")).Trim.ToLower Then
                Return c
            End If
        Next
        'not found, create a new one...
        Dim mcat As New Category(AlmeVo.xNullFunctions.sNull(dr("CategoryName")))
        Categories.Add(mcat)
        Return mcat
    End Function
    Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property
    ''' <summary>
    ''' Created empty on first read, so the loops below never see Nothing even after the setter
    ''' assigns Nothing.
    ''' </summary>
    Property Categories As ArrayList
        Get
            If mCategories Is Nothing Then
                mCategories = New ArrayList
            End If
            Return mCategories
        End Get
        Set(ByVal value As ArrayList)
            mCategories = value
        End Set
    End Property
    ''' <summary>
    ''' Goes through Category.Total, which uses each account's CalculatedTotal and so includes
    ''' nested child accounts.
    ''' </summary>
    ReadOnly Property Total As Decimal
        Get
            Total = 0
            For Each c As Category In Categories
                Total += c.Total
            Next
        End Get
    End Property
    ''' <summary>
    ''' Category.YTDTotal adds only each direct account's YTDTotal field, so YTD figures held on
    ''' nested child accounts are not part of this sum.
    ''' </summary>
    ReadOnly Property YTDTotal As Decimal
        Get
            YTDTotal = 0
            For Each c As Category In Categories
                YTDTotal += c.YTDTotal
            Next
        End Get
    End Property
    ''' <summary>
    ''' Category.PriorTotal uses each account's PriorPeriodTotal, so nested child accounts are
    ''' included here.
    ''' </summary>
    ReadOnly Property PriorTotal As Decimal
        Get
            PriorTotal = 0
            For Each c As Category In Categories
                PriorTotal += c.PriorTotal
            Next
        End Get
    End Property
    ''' <summary>
    ''' True as soon as one category has at least one direct child account; with no categories, or
    ''' only empty ones, it stays False.
    ''' </summary>
    ReadOnly Property HasItems As Boolean
        Get
            HasItems = False
            For Each c As Category In Categories
                If c.ChildAccounts.Count > 0 Then
                    HasItems = True
                End If
                If HasItems Then Exit For
            Next
        End Get
    End Property
    'to store grand assets total
    Dim mGrandTotals As ArrayList
    ''' <summary>
    ''' Not created on demand, unlike Categories, so it reads Nothing until a caller assigns a list.
    ''' </summary>
    Property GrandTotals As ArrayList
        Get
            Return mGrandTotals
        End Get
        Set(ByVal value As ArrayList)
            mGrandTotals = value
        End Set
    End Property
    Dim mGrandActualTotal As Decimal = 0
    ''' <summary>
    ''' This and the other Grand properties below are plain stored values; nothing in this class
    ''' computes them from the categories.
    ''' </summary>
    Property GrandActualTotal As Decimal
        Get
            Return mGrandActualTotal
        End Get
        Set(ByVal value As Decimal)
            mGrandActualTotal = value
        End Set
    End Property
    Dim mGrandBudgetTotal As Decimal = 0
    Property GrandBudgetTotal As Decimal
        Get
            Return mGrandBudgetTotal
        End Get
        Set(ByVal value As Decimal)
            mGrandBudgetTotal = value
        End Set
    End Property
    Dim mGrandVarianceTotal As Decimal = 0
    Property GrandVarianceTotal As Decimal
        Get
            Return mGrandVarianceTotal
        End Get
        Set(ByVal value As Decimal)
            mGrandVarianceTotal = value
        End Set
    End Property
    Dim mGrandYTDActualTotal As Decimal = 0
    Property GrandYTDActualTotal As Decimal
        Get
            Return mGrandYTDActualTotal
        End Get
        Set(ByVal value As Decimal)
            mGrandYTDActualTotal = value
        End Set
    End Property
    Dim mGrandYTDBudgetTotal As Decimal = 0
    Property GrandYTDBudgetTotal As Decimal
        Get
            Return mGrandYTDBudgetTotal
        End Get
        Set(ByVal value As Decimal)
            mGrandYTDBudgetTotal = value
        End Set
    End Property
    Dim mGrandYTDVarianceTotal As Decimal = 0
    Property GrandYTDVarianceTotal As Decimal
        Get
            Return mGrandYTDVarianceTotal
        End Get
        Set(ByVal value As Decimal)
            mGrandYTDVarianceTotal = value
        End Set
    End Property
    Dim mGrandAnnualBudgetTotal As Decimal = 0
    Property GrandAnnualBudgetTotal As Decimal
        Get
            Return mGrandAnnualBudgetTotal
        End Get
        Set(ByVal value As Decimal)
            mGrandAnnualBudgetTotal = value
        End Set
    End Property
End Class
Public Class Category
    Private mCategoryName As String = ""
    Private mChildren As ArrayList
    Private mAccountTypes As ArrayList
    Property CategoryName As String
        Get
            Return mCategoryName
        End Get
        Set(ByVal value As String)
            mCategoryName = value
        End Set
    End Property
    Property AccountTypes As ArrayList
        Get
            If mAccountTypes Is Nothing Then
                mAccountTypes = New ArrayList
            End If
            Return mAccountTypes
        End Get
        Set(ByVal value As ArrayList)
            mAccountTypes = value
        End Set
    End Property
    ''' <summary>
    ''' Like AccountTypes, created empty on first read. Every element must be a ReportAccount, since
    ''' the typed For Each loops below cast each item and throw InvalidCastException otherwise.
    ''' </summary>
    Property ChildAccounts As ArrayList
        Get
            If mChildren Is Nothing Then
                mChildren = New ArrayList
            End If
            Return mChildren
        End Get
        Set(ByVal value As ArrayList)
            mChildren = value
        End Set
    End Property
    Public Sub New(ByVal sName As String)
        mCategoryName = sName
    End Sub
    ''' <summary>
    ''' Each CalculatedTotal is already rounded to two places, so this sum needs no further
    ''' rounding.
    ''' </summary>
    ReadOnly Property Total As Decimal
        Get
            Total = 0
            For Each c As ReportAccount In ChildAccounts
                Total += c.CalculatedTotal
            Next
        End Get
    End Property
    ReadOnly Property YTDTotal As Decimal
        Get
            YTDTotal = 0
            For Each c As ReportAccount In ChildAccounts
                YTDTotal += c.YTDTotal
            Next
        End Get
    End Property
    ''' <summary>
    ''' The same as PriorTotal: PriorPeriodTotal walks nested child accounts.
    ''' </summary>
    ReadOnly Property PriorYTDTotal As Decimal
        Get
            PriorYTDTotal = 0
            For Each c As ReportAccount In ChildAccounts
                PriorYTDTotal += c.PriorPeriodTotal
            Next
        End Get
    End Property
    ''' <summary>
    ''' Delegates to PriorYTDTotal, so the two can never differ.
    ''' </summary>
    ReadOnly Property PriorTotal As Decimal
        Get
            Return PriorYTDTotal
        End Get
    End Property
End Class
Public Class ReportAccount
    Private mAccountID As Integer = 0
    Private mAccountName As String = ""
    Private mAccountNumber As String = ""
    Private mTotal As Decimal = 0
    Private mPriorTotal As Decimal = 0
    Private mYTDTotal As Decimal = 0
    Private mBudgeted As Decimal = 0
    Private mYTDBudgeted As Decimal = 0
    Private mAnnualBudget As Decimal = 0
    Private mChildren As ArrayList
    Private mCostCenterID As Integer = 0
    Private mShowAccountNumber As Boolean = False
    ''' <summary>
    ''' The flag is fixed at construction and only changes how ToString formats the account.
    ''' </summary>
    Sub New(ByVal bShowAccountNumber As Boolean)
        mShowAccountNumber = bShowAccountNumber
    End Sub
    Property AccountID As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal value As Integer)
            mAccountID = value
        End Set
    End Property
    Property AccountName As String
        Get
            Return mAccountName
        End Get
        Set(ByVal value As String)
            mAccountName = value
        End Set
    End Property
    Property AccountNumber As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal value As String)
            mAccountNumber = value
        End Set
    End Property
    Property ChildAccounts As ArrayList
        Get
            If mChildren Is Nothing Then
                mChildren = New ArrayList
            End If
            Return mChildren
        End Get
        Set(ByVal value As ArrayList)
            mChildren = value
        End Set
    End Property
    ''' <summary>
    ''' Only this setter rounds. Math.Round with two digits uses banker's rounding, so 10.005 is
    ''' stored as 10.00 and 10.015 as 10.02. PriorTotal, YTDTotal and the budget values are stored
    ''' as given.
    ''' </summary>
    Property Total As Decimal
        Get
            Return mTotal
        End Get
        Set(ByVal value As Decimal)
            mTotal = Math.Round(value, 2)
        End Set
    End Property
    Property PriorTotal As Decimal
        Get
            Return mPriorTotal
        End Get
        Set(ByVal value As Decimal)
            mPriorTotal = value
        End Set
    End Property
    Property YTDTotal As Decimal
        Get
            Return mYTDTotal
        End Get
        Set(ByVal value As Decimal)
            mYTDTotal = value
        End Set
    End Property
    Property Budgeted As Decimal
        Get
            Return mBudgeted
        End Get
        Set(ByVal value As Decimal)
            mBudgeted = value
        End Set
    End Property
    Property YTDBudgeted As Decimal
        Get
            Return mYTDBudgeted
        End Get
        Set(ByVal value As Decimal)
            mYTDBudgeted = value
        End Set
    End Property
    Property AnnualBudget As Decimal
        Get
            Return mAnnualBudget
        End Get
        Set(ByVal value As Decimal)
            mAnnualBudget = value
        End Set
    End Property
    ''' <summary>
    ''' Adds each child's CalculatedTotal recursively, then this account's own Total, and rounds the
    ''' sum. Example: Total 100 with children of 25.50 and 10.25 that have no children gives 135.75.
    ''' Child accounts must form a tree; an account reachable from itself would recurse without end.
    ''' </summary>
    ReadOnly Property CalculatedTotal As Decimal
        Get
            CalculatedTotal = 0
            For Each c As ReportAccount In ChildAccounts
                CalculatedTotal += c.CalculatedTotal
            Next
            CalculatedTotal += mTotal
            Return Math.Round(CalculatedTotal, 2)
        End Get
    End Property
    ''' <summary>
    ''' Same recursive walk as CalculatedTotal but over mPriorTotal and without rounding, e.g. 40
    ''' plus children of 5.125 and 2 returns 47.125.
    ''' </summary>
    ReadOnly Property PriorPeriodTotal As Decimal
        Get
            PriorPeriodTotal = 0
            For Each c As ReportAccount In ChildAccounts
                PriorPeriodTotal += c.PriorPeriodTotal
            Next
            PriorPeriodTotal += mPriorTotal
            Return PriorPeriodTotal
        End Get
    End Property
    Property CostCenterID As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal value As Integer)
            mCostCenterID = value
        End Set
    End Property
    ''' <summary>
    ''' With the flag set, an account numbered "4000" named "Rent" shows as "4000 - Rent"; otherwise
    ''' only the name is returned.
    ''' </summary>
    Public Overrides Function ToString() As String
        If mShowAccountNumber Then
            Return mAccountNumber & " - " & mAccountName
        End If
        Return mAccountName
    End Function
End Class
Public Class IncomeComparisonAccount
    Private mAccountID As Integer = 0
    Private mAccountName As String = ""
    Private mAccountNumber As String = ""
    Private mAnnualBudget As Decimal = 0
    ''' <summary>
    ''' No setter or constructor changes this, so ToString below always includes the account number.
    ''' </summary>
    Private mSHowAccountNumber As Boolean = True
    Private mARYTDItems As ArrayList
    Property AccountID As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal value As Integer)
            mAccountID = value
        End Set
    End Property
    Property AccountName As String
        Get
            Return mAccountName
        End Get
        Set(ByVal value As String)
            mAccountName = value
        End Set
    End Property
    Property AccountNumber As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal value As String)
            mAccountNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Backed by mAnnualBudget; there is no separate annual budget member in this class.
    ''' </summary>
    Property YTDBudget As Decimal
        Get
            Return mAnnualBudget
        End Get
        Set(ByVal value As Decimal)
            mAnnualBudget = value
        End Set
    End Property
    ''' <summary>
    ''' Not created on demand, so it is Nothing until a caller assigns a list.
    ''' </summary>
    Property YTDItems As ArrayList
        Get
            Return mARYTDItems
        End Get
        Set(ByVal value As ArrayList)
            mARYTDItems = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        If mSHowAccountNumber Then
            Return mAccountNumber & " - " & mAccountName
        End If
        Return mAccountName
    End Function
End Class
