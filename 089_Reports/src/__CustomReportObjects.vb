' Holds the in-memory model a custom report is built from. Primary types own categories and cost
' centers, categories own the account types that belong to them, and cost centers own
' ObjectAccount entries carrying amounts. Cost center, category and primary type totals are
' computed rather than stored: each walks its lists on every call, so results follow later changes
' to those lists. A category's total for one cost center matches the cost center's accounts to the
' category's account types by AccountID. WashDateRangeObject describes one monthly period cut to
' whole days and carries its actual and budget totals.
Imports AlmeVo
Public Class CustomReportObject
    Private mCostCenterName As String = ""
    Private mCostCenterID As Integer = 0
    Private mChildAccounts As ArrayList
    Private mNetIncome As Decimal = 0
    Private mRENetIncome As Decimal = 0
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Linear search that returns the first child account with the given ID, or Nothing. It reads
    ''' the field directly, so a lookup never creates the list.
    ''' </summary>
    Public Function GetChildAccount(ByVal AccountID As Integer) As ObjectAccount
        If mChildAccounts Is Nothing Then Return Nothing
        For Each oAcct As ObjectAccount In mChildAccounts
            If oAcct.AccountID = AccountID Then
                Return oAcct
            End If
        Next
        Return Nothing
    End Function
    Public Property CostCenterName As String
        Get
            Return mCostCenterName
        End Get
        Set(ByVal value As String)
            mCostCenterName = value
        End Set
    End Property
    Public Property CostCenterID As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal value As Integer)
            mCostCenterID = value
        End Set
    End Property
    ''' <summary>
    ''' Created empty on first read, so callers can add to it and loop over it without a null check.
    ''' </summary>
    Public Property ChildAccounts() As ArrayList
        Get
            If mChildAccounts Is Nothing Then
                mChildAccounts = New ArrayList
            End If
            Return mChildAccounts
        End Get
        Set(ByVal Value As ArrayList)
            mChildAccounts = Value
        End Set
    End Property
    ''' <summary>
    ''' Sum of Total over every child account; zero when the cost center has none.
    ''' </summary>
    Public Function CostCenterTotal() As Decimal
        Dim lRet As Decimal = 0
        For Each acct As ObjectAccount In ChildAccounts
            lRet += acct.Total
        Next
        Return lRet
    End Function
    ''' <summary>
    ''' Adds each child account's amount for one period; accounts with no entry for that period add
    ''' nothing instead of failing.
    ''' </summary>
    Public Function PeriodCostCenterTotal(ByVal PeriodIndex As Integer) As Decimal
        Dim lRet As Decimal = 0
        For Each acct As ObjectAccount In ChildAccounts
            Dim pa As ObjectPeriodAmounts = acct.GetPeriodAmount(PeriodIndex)
            If Not pa Is Nothing Then
                lRet += pa.Total
            End If
        Next
        Return lRet
    End Function
    ''' <summary>
    ''' Year-to-date counterpart of CostCenterTotal, summing each account's YTDTotal.
    ''' </summary>
    Public Function YTDCostCenterTotal() As Decimal
        Dim lRet As Decimal = 0
        For Each acct As ObjectAccount In ChildAccounts
            lRet += acct.YTDTotal
        Next
        Return lRet
    End Function
    Public Property NetIncome As Decimal
        Get
            Return mNetIncome
        End Get
        Set(ByVal value As Decimal)
            mNetIncome = value
        End Set
    End Property
    Public Property RENetIncome As Decimal
        Get
            Return mRENetIncome
        End Get
        Set(ByVal value As Decimal)
            mRENetIncome = value
        End Set
    End Property

End Class
Public Class WashDateRangeObject
    Private mStartDate As DateTime
    Private mEndDate As DateTime
    Private mActTotal, mBudgTotal As Decimal
    ''' <summary>
    ''' Start is moved to midnight and end to 23:59:59, so a range from day 1 to the month's last
    ''' day covers every posting in that month.
    ''' </summary>
    Public Sub New(ByVal dStartDate As DateTime, dEndDate As DateTime)
        mStartDate = New DateTime(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        mEndDate = New DateTime(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
    End Sub
    Public ReadOnly Property PostingStart() As DateTime
        Get
            Return mStartDate
        End Get
    End Property
    Public ReadOnly Property PostingEnd() As DateTime
        Get
            Return mEndDate
        End Get
    End Property

    Public Property ActualTotal As Decimal
        Get
            Return mActTotal
        End Get
        Set(value As Decimal)
            mActTotal = value
        End Set
    End Property

    Public Property BudgetTotal As Decimal
        Get
            Return mBudgTotal
        End Get
        Set(value As Decimal)
            mBudgTotal = value
        End Set
    End Property

    ''' <summary>
    ''' Names the month of the start date; Month is always 1 to 12, so one of the cases returns.
    ''' </summary>
    Public ReadOnly Property DateRangeString As String
        Get
            Select Case mStartDate.Month
                Case 1 : Return "January"
                Case 2 : Return "February"
                Case 3 : Return "March"
                Case 4 : Return "April"
                Case 5 : Return "May"
                Case 6 : Return "June"
                Case 7 : Return "July"
                Case 8 : Return "August"
                Case 9 : Return "September"
                Case 10 : Return "October"
                Case 11 : Return "November"
                Case 12 : Return "December"
            End Select
            Return ""
        End Get
    End Property

End Class


Public Class ObjectCategory
    Private mCategoryName As String = ""
    ''' <summary>
    ''' Account types belonging to this category; GetCategory in ObjectPrimaryType keeps each
    ''' AccountID in it at most once.
    ''' </summary>
    Private mAccountTypes As ArrayList
    Private mCCTots As ArrayList
    Private mYTDCCTots As ArrayList
    Public Sub New(ByVal sName As String)
        mCategoryName = sName
    End Sub
    Public Property CategoryName As String
        Get
            Return mCategoryName
        End Get
        Set(ByVal value As String)
            mCategoryName = value
        End Set
    End Property
    Public Property AccountTypes() As ArrayList
        Get
            If mAccountTypes Is Nothing Then
                mAccountTypes = New ArrayList
            End If
            Return mAccountTypes
        End Get
        Set(ByVal Value As ArrayList)
            mAccountTypes = Value
        End Set
    End Property
    ''' <summary>
    ''' Compares every child account of the cost center with every account type here and sums Total
    ''' where the AccountIDs match. Returning Nothing when no account matches tells a caller the
    ''' cost center has no accounts in this category, as distinct from matching accounts that sum to
    ''' zero. An AccountID present twice in either list is added once for each matching pair.
    ''' </summary>
    Public Function GetCostCenterTotal(ByVal cc As CustomReportObject) As ObjectTotal
        Dim l As Decimal
        Dim bFound As Boolean = False
        For Each oAcct As ObjectAccount In cc.ChildAccounts
            For Each oAct As ObjectAccountType In AccountTypes
                If oAct.AccountID = oAcct.AccountID Then
                    l += oAcct.Total
                    bFound = True
                End If
            Next
        Next
        If bFound Then
            Dim oTotal As New ObjectTotal
            oTotal.ID = cc.CostCenterID
            oTotal.Total = l
            Return oTotal
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Unlike the whole-year version, a match whose account has no amount for the period still sets
    ''' bFound, so the result is a zero total rather than Nothing.
    ''' </summary>
    Public Function GetPeriodCostCenterTotal(ByVal cc As CustomReportObject, ByVal PeriodIndex As Integer) As ObjectTotal
        Dim l As Decimal
        Dim bFound As Boolean = False
        For Each oAcct As ObjectAccount In cc.ChildAccounts
            For Each oAct As ObjectAccountType In AccountTypes
                If oAct.AccountID = oAcct.AccountID Then
                    Dim pAmts As ObjectPeriodAmounts = oAcct.GetPeriodAmount(PeriodIndex)
                    If Not pAmts Is Nothing Then
                        l += pAmts.Total
                    End If
                    bFound = True
                End If
            Next
        Next
        If bFound Then
            Dim oTotal As New ObjectTotal
            oTotal.ID = cc.CostCenterID
            oTotal.Total = l
            Return oTotal
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Uses the same matching as GetCostCenterTotal, but sums YTDTotal instead of Total.
    ''' </summary>
    Public Function GetYTDCostCenterTotal(ByVal cc As CustomReportObject) As ObjectTotal
        Dim l As Decimal
        Dim bFound As Boolean = False

        For Each oAcct As ObjectAccount In cc.ChildAccounts
            For Each oAct As ObjectAccountType In AccountTypes
                If oAct.AccountID = oAcct.AccountID Then
                    l += oAcct.YTDTotal
                    bFound = True
                End If
            Next
        Next
        If bFound Then
            Dim oTotal As New ObjectTotal
            oTotal.ID = cc.CostCenterID
            oTotal.Total = l
            Return oTotal
        Else
            Return Nothing
        End If
    End Function
End Class

Public Class ObjectPrimaryType
    Private mName As String = ""
    Private mCategories As ArrayList
    Private mTotal As Decimal = 0
    Public Sub New(ByVal sname As String)
        mName = sname
    End Sub
    ''' <summary>
    ''' Finds or creates the category named by the row and makes sure the row's account is listed in
    ''' it. A blank CategoryName is written back into the DataRow as Other before matching, so the
    ''' caller's row is changed. Names match after trimming and lower-casing, so Sales and sales
    ''' share one category, which keeps the first spelling seen.
    ''' </summary>
    Public Function GetCategory(ByVal dr As DataRow) As ObjectCategory
        Dim c As ObjectCategory = Nothing
        If xNullFunctions.sNull(dr("CategoryName"), 0, True) = "" Then
            dr("CategoryName") = "Other"
        End If
        For Each objCat As ObjectCategory In Categories
            If objCat.CategoryName.Trim.ToLower = xNullFunctions.sNull(dr("CategoryName"), 0, True).Trim.ToLower Then
                c = objCat
                Exit For
            End If
        Next
        If c Is Nothing Then
            Dim oCat As New ObjectCategory(xNullFunctions.sNull(dr("CategoryName"), 0, True))
            Categories.Add(oCat)
            c = oCat
        End If
        Dim bFound As Boolean = False
        ' The account is added only when its AccountID is not yet in this category, so repeated
        ' rows for one account leave a single entry.
        For Each act As ObjectAccountType In c.AccountTypes
            If act.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True) Then
                bFound = True
                Exit For
            End If
        Next
        If Not bFound Then
            Dim oAccount As New ObjectAccountType(True)
            oAccount.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True)
            oAccount.AccountName1 = xNullFunctions.sNull(dr("AccountName"), 0, True)
            oAccount.AccountNumber1 = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
            c.AccountTypes.Add(oAccount)
        End If
        Return c
    End Function
    Public Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property
    Public Property Categories() As ArrayList
        Get
            If mCategories Is Nothing Then
                mCategories = New ArrayList
            End If
            Return mCategories
        End Get
        Set(ByVal Value As ArrayList)
            mCategories = Value
        End Set
    End Property
    ''' <summary>
    ''' Sums every cost center's total, recomputed on each read.
    ''' </summary>
    Public ReadOnly Property Total As Decimal
        Get
            Dim lRet As Decimal = 0
            For Each obj As CustomReportObject In CostCenters
                lRet += obj.CostCenterTotal
            Next
            Return lRet
        End Get
    End Property

    Public ReadOnly Property YTDTotal As Decimal
        Get
            Dim lRet As Decimal = 0
            For Each obj As CustomReportObject In CostCenters
                lRet += obj.YTDCostCenterTotal()
            Next
            Return lRet
        End Get
    End Property

    Private mCostCenters As ArrayList
    ''' <summary>
    ''' True as soon as any cost center has at least one child account. Reading ChildAccounts
    ''' creates an empty list on any cost center that had none.
    ''' </summary>
    Public ReadOnly Property HasItems() As Boolean
        Get
            Dim bRet As Boolean = False
            For Each cc As CustomReportObject In CostCenters
                For Each oa As Object In cc.ChildAccounts
                    bRet = True
                    Exit For
                Next
                If bRet Then Exit For
            Next
            Return bRet
        End Get
    End Property
    ''' <summary>
    ''' Created empty on first read, like the other list properties.
    ''' </summary>
    Public Property CostCenters() As ArrayList
        Get
            If mCostCenters Is Nothing Then
                mCostCenters = New ArrayList
            End If
            Return mCostCenters
        End Get
        Set(ByVal Value As ArrayList)
            mCostCenters = Value
        End Set
    End Property
End Class
