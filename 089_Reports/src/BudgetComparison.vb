''' <summary>
''' Holds the data behind a budget comparison report. Each BudgetCompPrimaryType has a name, a list
''' of categories and a list of cost centers. Each cost center (BudgetCompObj) holds
''' BudgetCompAccount entries with a period total, a year-to-date total and per-period amounts keyed
''' by PeriodIndex. A category holds only account types and has no amounts of its own. It gets its
''' per-cost-center figures by matching its account types' AccountID against a cost center's
''' accounts, and each result comes back as a BudgetCompTotal tagged with the cost center ID. Every
''' list property creates an empty ArrayList on first read, so sums and loops over an empty entry
''' give zero or do nothing instead of failing.
''' </summary>
Public Class BudgetCompObj
    Dim mCostCenterName As String = ""
    Dim mCostCenterID As Integer = 0
    Dim mChildAccounts As ArrayList
    Dim mNetIncome As Decimal = 0
    Dim mRENetIncome As Decimal = 0

    ''' <summary>
    ''' Returns the first child with a matching AccountID. It reads the field rather than the
    ''' property, so it does not create the list, and it returns Nothing both when no accounts were
    ''' ever added and when none matches.
    ''' </summary>
    Function GetChildAccount(ByVal AccountID As Integer) As BudgetCompAccount
        If mChildAccounts Is Nothing Then Return Nothing
        Dim ba As BudgetCompAccount
        For Each ba In mChildAccounts
            If ba.AccountID = AccountID Then
                Return ba
            End If
        Next
        Return Nothing
    End Function

    Property CostCenterName As String
        Get
            Return mCostCenterName
        End Get
        Set(ByVal Value As String)
            mCostCenterName = Value
        End Set
    End Property
    Property CostCenterID As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property
    Property ChildAccounts As ArrayList
        Get
            ' The other members of this class loop over this property rather than the field, so a
            ' cost center with no accounts totals 0 instead of throwing.
            If mChildAccounts Is Nothing Then mChildAccounts = New ArrayList
            Return mChildAccounts
        End Get
        Set(ByVal Value As ArrayList)
            mChildAccounts = Value
        End Set
    End Property
    ''' <summary>
    ''' Adds each child account's Total. Nested children of an account are not included, because
    ''' this uses Total and not CalculatedTotal.
    ''' </summary>
    Function CostCenterTotal() As Decimal
        Dim ba As BudgetCompAccount
        Dim tot As Decimal = 0
        For Each ba In ChildAccounts
            tot += ba.Total
        Next
        Return tot
    End Function
    ''' <summary>
    ''' Accounts with no amounts entry for PeriodIndex add nothing. For example, accounts holding
    ''' period 3 totals of 40 and 60, plus one account with no period 3 entry, give 100.
    ''' </summary>
    Function PeriodCostCenterTotal(ByVal PeriodIndex As Integer) As Decimal
        Dim ba As BudgetCompAccount
        Dim tot As Decimal = 0
        For Each ba In ChildAccounts
            Dim ap As BudgetCompPeriodAmounts = ba.GetPeriodAmount(PeriodIndex)
            If Not ap Is Nothing Then tot += ap.Total
        Next
        Return tot
    End Function
    ''' <summary>
    ''' Same summation as CostCenterTotal, but over each account's YTDTotal.
    ''' </summary>
    Function YTDCostCenterTotal() As Decimal
        Dim ba As BudgetCompAccount
        Dim tot As Decimal = 0
        For Each ba In ChildAccounts
            tot += ba.YTDTotal
        Next
        Return tot
    End Function
    Property NetIncome() As Decimal
        Get
            Return mNetIncome
        End Get
        Set(ByVal Value As Decimal)
            mNetIncome = Value
        End Set
    End Property
    Property RENetIncome() As Decimal
        Get
            Return mRENetIncome
        End Get
        Set(ByVal Value As Decimal)
            mRENetIncome = Value
        End Set
    End Property
End Class

''' <summary>
''' Groups categories and cost centers under one name. Its totals come only from the cost centers,
''' while the categories supply grouping and account lists.
''' </summary>
Public Class BudgetCompPrimaryType

    Dim mName As String = ""
    Dim mCategories As ArrayList
    Dim mTotal As Decimal = 0
    Dim mCostCenters As ArrayList

    Sub New(ByVal sname As String)
        mName = sname
    End Sub

    ''' <summary>
    ''' Finds or creates the category for a data row and makes sure that category lists the row's
    ''' account once. It returns the category so the caller can work with it.
    ''' </summary>
    Function GetCategory(ByVal dr As DataRow) As BudgetCompCategory
        Dim c As BudgetCompCategory = Nothing
        ' A blank or null category name is replaced with "Other" in the row itself, so the
        ' caller's row is changed and every later read in this method sees the new name.
        If AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True) = "" Then
            dr("CategoryName") = "Other"
        End If
        Dim bc As BudgetCompCategory
        For Each bc In Categories
            ' Matching trims and ignores case, so "Payroll " and "payroll" join one category,
            ' which keeps the spelling of the first row seen.
            If bc.CategoryName.Trim.ToLower = AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True).Trim().ToLower Then
                c = bc
                Exit For
            End If
        Next
        If c Is Nothing Then
            Dim bcn As New BudgetCompCategory(AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True))
            ' DataColumnCollection.Contains ignores case, so this finds a SortOrder column.
            ' SortOrder is read only when the category is first created, and later rows cannot
            ' change it.
            If dr.Table.Columns.Contains("SOrtOrder") Then
                bcn.SortOrder = AlmeVo.xNullFunctions.iNull(dr("SortOrder"), 0, True)
            End If
            Categories.Add(bcn)
            c = bcn
        End If
        ' Account types are deduplicated by AccountID within a category. This keeps the category
        ' total methods from counting an account twice. Name and number come from the first row
        ' carrying that ID.
        Dim bFound As Boolean = False
        Dim at As BudgetCompAccountType
        For Each at In c.AccountTypes
            If at.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True) Then
                bFound = True
                Exit For
            End If
        Next
        If Not bFound Then
            ' True makes the account type's ToString show "number - name".
            Dim atn As New BudgetCompAccountType(True)
            atn.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True)
            atn.AccountName1 = AlmeVo.xNullFunctions.sNull(dr("AccountName"), 0, True)
            atn.AccountNumber1 = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"), 0, True)
            c.AccountTypes.Add(atn)
        End If
        Return c
    End Function
    Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property
    Property Categories As ArrayList
        Get
            If mCategories Is Nothing Then mCategories = New ArrayList
            Return mCategories
        End Get
        Set(ByVal Value As ArrayList)
            mCategories = Value
        End Set
    End Property
    ''' <summary>
    ''' Computed on each read as the sum of CostCenterTotal over all cost centers. Nothing is
    ''' cached.
    ''' </summary>
    ReadOnly Property Total As Decimal
        Get
            Dim t As Decimal = 0
            Dim bcc As BudgetCompObj
            For Each bcc In CostCenters
                t += bcc.CostCenterTotal
            Next
            Return t
        End Get
    End Property
    ReadOnly Property YTDTotal As Decimal
        Get
            Dim t As Decimal = 0
            Dim bcc As BudgetCompObj
            For Each bcc In CostCenters
                t += bcc.YTDCostCenterTotal
            Next
            Return t
        End Get
    End Property
    ''' <summary>
    ''' True as soon as any cost center has at least one child account. It stops at the first one
    ''' found and returns False when there are no cost centers.
    ''' </summary>
    ReadOnly Property HasItems As Boolean
        Get
            Dim bHas As Boolean = False
            Dim bcc As BudgetCompObj
            For Each bcc In CostCenters
                For Each ba As Object In bcc.ChildAccounts
                    bHas = True
                    Exit For
                Next
                If bHas = True Then Exit For
            Next
            Return bHas
        End Get
    End Property
    Property CostCenters As ArrayList
        Get
            If mCostCenters Is Nothing Then mCostCenters = New ArrayList
            Return mCostCenters
        End Get
        Set(ByVal Value As ArrayList)
            mCostCenters = Value
        End Set
    End Property
End Class

''' <summary>
''' A named group of account types. Its amounts are worked out per cost center on request, and
''' instances sort by SortOrder.
''' </summary>
Public Class BudgetCompCategory
    Implements IComparable

    Dim mCategoryName As String = ""
    Dim mAccountTypes As ArrayList

    Dim mCCTots As ArrayList
    Dim mYTDCCTots As ArrayList
    Dim mSortOrder As Integer = 0

    Sub New(ByVal sName As String)
        mCategoryName = sName
    End Sub

    Property CategoryName() As String
        Get
            Return mCategoryName
        End Get
        Set(ByVal Value As String)
            mCategoryName = Value
        End Set
    End Property
    Property AccountTypes() As ArrayList
        Get
            If mAccountTypes Is Nothing Then mAccountTypes = New ArrayList
            Return mAccountTypes
        End Get
        Set(ByVal Value As ArrayList)
            mAccountTypes = Value
        End Set
    End Property
    Property SortOrder() As Integer
        Get
            Return mSortOrder
        End Get
        Set(ByVal Value As Integer)
            mSortOrder = Value
        End Set
    End Property
    ''' <summary>
    ''' Sums the Total of each of the cost center's accounts whose AccountID is among this
    ''' category's account types. For example, a category with account types 10 and 20, applied to a
    ''' cost center holding account 10 (100) and account 30 (50), gives ID = cost center ID and
    ''' Total = 100. Nothing means the cost center has no account in this category, which is
    ''' different from a zero total.
    ''' </summary>
    Function GetCostCenterTotal(ByVal cc As BudgetCompObj) As BudgetCompTotal
        Dim acTot As Decimal
        Dim bFound As Boolean = False
        For Each ba As BudgetCompAccount In cc.ChildAccounts
            For Each at As BudgetCompAccountType In AccountTypes
                If at.AccountID = ba.AccountID Then
                    acTot += ba.Total
                    bFound = True
                End If
            Next
        Next
        If bFound = True Then
            Dim t As New BudgetCompTotal
            t.ID = cc.CostCenterID
            t.Total = acTot
            Return t
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' A matching account counts as found even when it has no entry for PeriodIndex. In that case
    ''' the result is a total of 0 rather than Nothing.
    ''' </summary>
    Function GetPeriodCostCenterTotal(ByVal cc As BudgetCompObj, ByVal PeriodIndex As Integer) As BudgetCompTotal
        Dim acTot As Decimal
        Dim bFound As Boolean = False
        For Each ba As BudgetCompAccount In cc.ChildAccounts
            For Each at As BudgetCompAccountType In AccountTypes
                If at.AccountID = ba.AccountID Then
                    Dim ap As BudgetCompPeriodAmounts = ba.GetPeriodAmount(PeriodIndex)
                    If Not ap Is Nothing Then acTot += ap.Total
                    bFound = True
                End If
            Next
        Next
        If bFound = True Then
            Dim t As New BudgetCompTotal
            t.ID = cc.CostCenterID
            t.Total = acTot
            Return t
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Same matching as GetCostCenterTotal, but it adds YTDTotal.
    ''' </summary>
    Function GetYTDCostCenterTotal(ByVal cc As BudgetCompObj) As BudgetCompTotal
        Dim acTot As Decimal
        Dim bFound As Boolean = False
        For Each ba As BudgetCompAccount In cc.ChildAccounts
            For Each at As BudgetCompAccountType In AccountTypes
                If at.AccountID = ba.AccountID Then
                    acTot += ba.YTDTotal
                    bFound = True
                End If
            Next
        Next
        If bFound = True Then
            Dim t As New BudgetCompTotal
            t.ID = cc.CostCenterID
            t.Total = acTot
            Return t
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Orders categories by ascending SortOrder. If obj is Nothing or not a category, the access or
    ''' cast throws and the method reports the two as equal.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Try
            If SortOrder > CType(obj, BudgetCompCategory).SortOrder Then
                Return 1
            ElseIf SortOrder < CType(obj, BudgetCompCategory).SortOrder Then
                Return -1
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class

''' <summary>
''' One account line inside a cost center, with current and year-to-date amounts, budget figures,
''' per-period amounts and optional nested accounts.
''' </summary>
Public Class BudgetCompAccount
    Dim mAccountID As Integer = 0
    Dim mAccountName As String = ""
    Dim mAccountNumber As String = ""
    Dim mTotal As Decimal = 0
    Dim mYTDTotal As Decimal = 0
    Dim mBudgeted As Decimal = 0
    Dim mYTDBudgeted As Decimal = 0
    Dim mChildren As ArrayList
    Dim mCostCenterID As Integer = 0
    Dim mShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Holds BudgetCompPeriodAmounts entries. GetPeriodAmount finds them by PeriodIndex, and the
    ''' per-period totals elsewhere depend on that lookup.
    ''' </summary>
    Dim mARPeriodAmounts As ArrayList


    Sub New(ByVal bShowAccountNumber As Boolean)
        mShowAccountNumber = bShowAccountNumber
    End Sub
    Property PeriodAmounts() As ArrayList
        Get
            If mARPeriodAmounts Is Nothing Then mARPeriodAmounts = New ArrayList
            Return mARPeriodAmounts
        End Get
        Set(ByVal Value As ArrayList)
            mARPeriodAmounts = Value
        End Set
    End Property
    ''' <summary>
    ''' Linear search that returns the first entry with the given index, or Nothing if there is
    ''' none.
    ''' </summary>
    Function GetPeriodAmount(ByVal PeriodIndex As Integer) As BudgetCompPeriodAmounts
        Dim p As BudgetCompPeriodAmounts
        For Each p In PeriodAmounts
            If p.PeriodIndex = PeriodIndex Then Return p
        Next
        Return Nothing
    End Function
    Property AccountID As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Value As Integer)
            mAccountID = Value
        End Set
    End Property
    Property AccountName As String
        Get
            Return mAccountName
        End Get
        Set(ByVal Value As String)
            mAccountName = Value
        End Set
    End Property
    Property AccountNumber As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal Value As String)
            mAccountNumber = Value
        End Set
    End Property
    Property ChildAccounts() As ArrayList
        Get
            If mChildren Is Nothing Then mChildren = New ArrayList
            Return mChildren
        End Get
        Set(ByVal Value As ArrayList)
            mChildren = Value
        End Set
    End Property
    Property Total() As Decimal
        Get
            Return mTotal
        End Get
        Set(ByVal Value As Decimal)
            mTotal = Value
        End Set
    End Property
    Property YTDTotal() As Decimal
        Get
            Return mYTDTotal
        End Get
        Set(ByVal Value As Decimal)
            mYTDTotal = Value
        End Set
    End Property
    Property Budgeted() As Decimal
        Get
            Return mBudgeted
        End Get
        Set(ByVal Value As Decimal)
            mBudgeted = Value
        End Set
    End Property
    Property YTDBudgeted() As Decimal
        Get
            Return mYTDBudgeted
        End Get
        Set(ByVal Value As Decimal)
            mYTDBudgeted = Value
        End Set
    End Property
    ''' <summary>
    ''' Recursively adds each nested account's CalculatedTotal to this account's own Total. The
    ''' entries in ChildAccounts are read as Common_Objects.ReportAccount.
    ''' </summary>
    ReadOnly Property CalculatedTotal() As Decimal
        Get
            Dim c As Decimal = 0
            Dim ra As Common_Objects.ReportAccount
            For Each ra In ChildAccounts
                c += ra.CalculatedTotal
            Next
            c += mTotal
            Return c
        End Get
    End Property
    Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property
    ''' <summary>
    ''' With the flag set, number 4000 and name Sales give "4000 - Sales"; otherwise only "Sales".
    ''' </summary>
    Public Overrides Function ToString() As String
        If mShowAccountNumber = True Then
            Return mAccountNumber & " - " & mAccountName
        Else
            Return mAccountName
        End If
    End Function
End Class

''' <summary>
''' Actual and budgeted amounts for a single period. PeriodIndex is the key used by GetPeriodAmount.
''' </summary>
Public Class BudgetCompPeriodAmounts
    Dim mTotal As Decimal = 0
    Dim mBudgetTotal As Decimal = 0
    Dim mPeriodIndex As Integer = 0
    Property Total() As Decimal
        Get
            Return mTotal
        End Get
        Set(ByVal Value As Decimal)
            mTotal = Value
        End Set
    End Property
    Property BudgetTotal() As Decimal
        Get
            Return mBudgetTotal
        End Get
        Set(ByVal Value As Decimal)
            mBudgetTotal = Value
        End Set
    End Property
    Property PeriodIndex() As Integer
        Get
            Return mPeriodIndex
        End Get
        Set(ByVal Value As Integer)
            mPeriodIndex = Value
        End Set
    End Property
End Class

''' <summary>
''' An account listed under a category, identified by AccountID. Instances sort by account number.
''' </summary>
Public Class BudgetCompAccountType
    Implements IComparable
    Dim mAccountID As Integer = 0
    Dim mAccountName As String = ""
    Dim mAccountNumber As String = ""
    Dim mChildren As ArrayList
    Dim mShowAccountNumber As Boolean = False
    Sub New(ByVal bShowAccountNumber As Boolean)
        mShowAccountNumber = bShowAccountNumber
    End Sub
    Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Value As Integer)
            mAccountID = Value
        End Set
    End Property
    Property AccountName1() As String
        Get
            Return mAccountName
        End Get
        Set(ByVal Value As String)
            mAccountName = Value
        End Set
    End Property
    Property AccountNumber1() As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal Value As String)
            mAccountNumber = Value
        End Set
    End Property
    Property ChildAccounts() As ArrayList
        Get
            If mChildren Is Nothing Then mChildren = New ArrayList
            Return mChildren
        End Get
        Set(ByVal Value As ArrayList)
            mChildren = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        If mShowAccountNumber = True Then
            Return mAccountNumber & " - " & mAccountName
        Else
            Return mAccountName
        End If
    End Function
    ''' <summary>
    ''' A shorter account number sorts first, so "900" comes before "1000". When the lengths are
    ''' equal, it compares character by character while both characters are digits and returns at
    ''' the first differing digit, so "1203" comes before "1210".
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Try
            Dim aType As BudgetCompAccountType = CType(obj, BudgetCompAccountType)
            Dim x As String = Me.AccountNumber1
            Dim y As String = aType.AccountNumber1
            If x.Length > y.Length Then
                Return 1
            ElseIf x.Length < y.Length Then
                Return -1
            Else
                Dim i As Integer
                Dim xc As String
                Dim yc As String
                For i = 0 To x.Length - 1
                    xc = x.Chars(i)
                    yc = y.Chars(i)
                    If IsNumeric(xc) And IsNumeric(yc) Then
                        Dim xint As Integer = CType(xc, Integer)
                        Dim yint As Integer = CType(yc, Integer)
                        If xint > yint Then
                            Return 1
                        ElseIf xint < yint Then
                            Return -1
                        End If
                    Else
                        ' At the first position where either character is not a digit, the whole
                        ' strings are compared with culture-sensitive String.Compare. For example,
                        ' "12A" against "12B" gives a negative result.
                        Return String.Compare(x, y)
                    End If
                Next
            End If
            Return 0
        Catch
            Return 0
        End Try
    End Function
End Class

''' <summary>
''' Result of a category's per-cost-center total. ID holds the CostCenterID of the cost center that
''' was summed.
''' </summary>
Public Class BudgetCompTotal
    Dim mID As Integer
    Dim mTot As Decimal
    Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property
    Property Total() As Decimal
        Get
            Return mTot
        End Get
        Set(ByVal Value As Decimal)
            mTot = Value
        End Set
    End Property
End Class
