' Holds the PELRAVEL report dispatcher and the in-memory model that PELRAVEL reports fill and
' total. CustomReport builds one inner report from a report number and forwards runs, output HTML
' and the report name to it through its mRB field, so a caller constructs it, runs it, then reads
' ReportHTML. The model is a tree: a PELRAVELPrimaryType holds cost centres (PELRAVELObject),
' whose PELRAVELAccount children carry amounts and per-period PELRAVELPeriodAmounts, and
' categories, whose PELRAVELAccountType entries pick which accounts count toward each category.
' Category totals match AccountID across the two branches and come back as PELRAVELTotal pairs.
Imports Caliber.CustomReports.PELRAVEL.Common_Objects

Namespace Caliber.CustomReports.PELRAVEL

#Region "CustomReport"
    ''' <summary>
    ''' Picks one PELRAVEL report from a report number and passes runs and the report name through to
    ''' it.
    ''' </summary>
    Public Class CustomReport
        Inherits CommonClasses.ReportBase

        Dim mDSBalances As DataSet
        Dim mFYMonth As Integer = 1
        Dim mClientID As Integer = 0
        Dim mClientName As String = ""
        Dim mReportName As String = ""
        Dim mPostingStart As DateTime
        Dim mPostingEnd As DateTime
        Dim mbShowAccountNumber As Boolean = False
        Dim mNetIncomeLabel As String = ""

        Dim mARSummaryObjects As ArrayList
        Dim mARDateRanges As ArrayList
        Dim mActualStartingBalance As Decimal = 0.0
        Dim mBudgetStartingBalance As Decimal = 0.0

        ''' <summary>
        ''' The single inner report picked by a constructor. Every run method and ReportName read
        ''' it, and it stays Nothing when the report number matches no branch.
        ''' </summary>
        Dim mRB As CommonClasses.ReportBase = Nothing
        Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String,
                        sReportName As String, dStartDate As Date, dEndDate As Date,
                        bShowAccountNumber As Boolean, bZeroBalances As Boolean, sNetIncomeLabel As String,
                        RetainedEarningsGLAccount As Integer, FYSTartMonth As Integer, dsInput As DataSet)

            ' Records the run under the generic custom report type. This overload has no report
            ' number and always builds the budget comparison below.
            MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CustomReport)


            ' The title handed to the inner report comes from the base's ReportTitle(), which can
            ' only be read after MyBase.New has run on the line above.
            mRB = New PELRAVELBudgetComparison(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
            MyBase.Landscape = True
        End Sub
        ''' <summary>
        ''' Overload keyed by report number. Only 52, 115, 66, 118, 71, 117, 95, 116 and 104 build
        ''' an inner report; any other number leaves mRB as Nothing, so RunReport and RunHTMLReport
        ''' return False and ReportName falls back to "Custom Report".
        ''' </summary>
        Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String,
                        sReportName As String, dStartDate As Date, dEndDate As Date,
                        bShowAccountNumber As Boolean, bZeroBalances As Boolean, sNetIncomeLabel As String,
                        RetainedEarningsGLAccount As Integer, FYSTartMonth As Integer, dsInput As DataSet, ReportID As Integer)

            'Records the report as something other than Custom Report on run.
            MyBase.New(_cp, CType(ReportID, AlmeVo.Enums.ReportTypes))


            'Provides customizations to PELRAVEL Budget Comarison Report if specified in the future. Currently only Budget Comparison has a custom list created based on this report.
            If ReportID = 52 Then
                mRB = New PELRAVELBudgetComparison(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
                MyBase.Landscape = True

            ElseIf ReportID = 115 Then
                ' 115 builds the ByCC variant of the report that 52 builds, with the same
                ' arguments and landscape layout.
                mRB = New PELRAVELBudgetComparisonByCC(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
                MyBase.Landscape = True

                'Provides customizations to PELRAVEL Cash Flow Report if specified in the future. Currently only Cash Flow has a custom list created based on this report.
            ElseIf ReportID = 66 Then
                ' Neither cash flow branch (66 or 118) touches Landscape, so those reports keep
                ' the orientation the base class set.
                mRB = New PELRAVELCashFlow(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)

            ElseIf ReportID = 118 Then
                mRB = New PELRAVELCashFlowByCC(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
                'Provides customizations to PELRAVEL Budget Projection Report if specified in the future. Currently only Budget Projection has a custom list created based on this report.
            ElseIf ReportID = 71 Then
                mRB = New PELRAVELBudgetProjectionReport(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
                MyBase.Landscape = True

            ElseIf ReportID = 117 Then
                ' 117 pairs with 71 the same way 115 pairs with 52: same arguments, ByCC class.
                mRB = New PELRAVELBudgetProjectionReportByCC(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
                MyBase.Landscape = True

                'Provides customizations to PELRAVEL Budget Detail Report if specified in the future. Currently only Budget Detail has a custom list created based on this report.
            ElseIf ReportID = 95 Then
                mRB = New PELRAVELBudgetDetailReport(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
                MyBase.Landscape = True

            ElseIf ReportID = 116 Then

                ' 116 is the ByCC counterpart of 95.
                mRB = New PELRAVELBudgetDetailReportByCC(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
                MyBase.Landscape = True

                'Provides customizations to PELRAVEL Budget Summary Report if specified in the future. Currently only Budget Summary has a custom list created based on this report.
            ElseIf ReportID = 104 Then
                mRB = New PELRAVELBudgetSummaryReport(_cp, iClientID, sClientName, MyBase.ReportTitle(), dStartDate, dEndDate, bShowAccountNumber, bZeroBalances, sNetIncomeLabel, RetainedEarningsGLAccount, FYSTartMonth, dsInput)
                ' 104 is the only branch that sets portrait explicitly.
                MyBase.Landscape = False

            End If

        End Sub
        ''' <summary>
        ''' Returns False when no constructor branch set mRB.
        ''' </summary>
        Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
            If mRB Is Nothing Then Return False
            ' The result is held so the HTML copy below happens whether the inner run succeeded or
            ' not; erMsg is ByRef, so the inner report's message reaches the caller unchanged.
            Dim b As Boolean = mRB.RunReport(erMsg)
            ' The copy has to follow the run so that this object exposes the HTML the inner report
            ' has just produced.
            MyBase.ReportHTML = mRB.ReportHTML
            Return b
        End Function
        Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
            ' The output is copied from mRB.ReportHTML onto this object.
            If mRB Is Nothing Then Return False
            ' Assigning to the function name sets the return value without leaving, so the copy on
            ' the next line still runs.
            RunHTMLReport = mRB.RunHTMLReport(erMsg)
            MyBase.ReportHTML = mRB.ReportHTML
        End Function
        Public Overrides ReadOnly Property ReportName As String
            Get
                ' Delegates so callers see the name of the report actually chosen, not this
                ' wrapper's.
                If Not mRB Is Nothing Then
                    Return mRB.ReportName
                Else : Return "Custom Report"
                End If
            End Get
        End Property
    End Class
#End Region

#Region "DateRangeObject"
    ''' <summary>
    ''' A posting period widened to whole days, with a display label taken from its start month.
    ''' </summary>
    Public Class DateRangeObject
        Private mStartDate As DateTime
        Private mEndDate As DateTime
        Public Sub New(dStartDate As DateTime, dEndDate As DateTime)
            ' Drops any time of day: a start at 14:30 on some day becomes 00:00:00 of that same
            ' day.
            mStartDate = New DateTime(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
            ' The end moves to 23:59:59 of its own day, so postings made at any time on the last
            ' day still fall inside the range.
            mEndDate = New DateTime(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        End Sub
        Public ReadOnly Property PostingStart As DateTime
            Get
                Return mStartDate
            End Get
        End Property
        Public ReadOnly Property PostingEnd As DateTime
            Get
                Return mEndDate
            End Get
        End Property
        ''' <summary>
        ''' Names only the start month, in fixed English and with no year, so a range spanning
        ''' several months shows the first month alone.
        ''' </summary>
        Public ReadOnly Property DateRangeString As String
            Get
                Dim sReturn As String
                ' DateTime.Month is always 1 to 12, so one of the twelve named cases always
                ' applies.
                Select Case mStartDate.Month
                    Case 1
                        sReturn = "January"
                    Case 2
                        sReturn = "February"
                    Case 3
                        sReturn = "March"
                    Case 4
                        sReturn = "April"
                    Case 5
                        sReturn = "May"
                    Case 6
                        sReturn = "June"
                    Case 7
                        sReturn = "July"
                    Case 8
                        sReturn = "August"
                    Case 9
                        sReturn = "September"
                    Case 10
                        sReturn = "October"
                    Case 11
                        sReturn = "November"
                    Case 12
                        sReturn = "December"
                    Case Else
                        sReturn = ""
                End Select
                Return sReturn
            End Get
        End Property
    End Class
#End Region

#Region "PELRAVELObject"
    ''' <summary>
    ''' One cost centre with its accounts and two stored net income figures.
    ''' </summary>
    Public Class PELRAVELObject
        Private mCostCenterName As String = ""
        Private mCostCenterID As Integer = 0
        Private mChildAccounts As ArrayList
        Private mNetIncome As Decimal = 0.0
        Private mRENetIncome As Decimal = 0.0

        ''' <summary>
        ''' Linear search by AccountID that returns the first match, or Nothing when there is no
        ''' match.
        ''' </summary>
        Function GetChildAccount(AccountID As Integer) As PELRAVELAccount
            ' Checks the field rather than the ChildAccounts property, so a lookup on a cost
            ' centre without accounts never creates the list.
            If mChildAccounts Is Nothing Then
                Return Nothing
            Else
                For Each ty As PELRAVELAccount In mChildAccounts
                    If ty.AccountID = AccountID Then
                        Return ty
                    End If
                Next
            End If
            Return Nothing
        End Function
        Public Property CostCenterName As String
            Get
                Return mCostCenterName
            End Get
            Set(value As String)
                mCostCenterName = value
            End Set
        End Property
        Public Property CostCenterID As Integer
            Get
                Return mCostCenterID
            End Get
            Set(value As Integer)
                mCostCenterID = value
            End Set
        End Property
        ''' <summary>
        ''' Creates the list on first read, so callers can Add to it directly and the total
        ''' functions below loop over an empty list (total 0) instead of Nothing.
        ''' </summary>
        Public Property ChildAccounts As ArrayList
            Get
                If mChildAccounts Is Nothing Then
                    mChildAccounts = New ArrayList
                End If
                Return mChildAccounts
            End Get
            Set(value As ArrayList)
                mChildAccounts = value
            End Set
        End Property
        ''' <summary>
        ''' Sums each child account's Total; for example, accounts with totals 50 and 30 give 80.
        ''' </summary>
        Function CostCenterTotal() As Decimal
            Dim dTot As Decimal = 0
            For Each ty As PELRAVELAccount In ChildAccounts
                dTot = dTot + ty.Total
            Next
            Return dTot
        End Function
        ''' <summary>
        ''' Accounts that have no entry for PeriodIndex add nothing, so a period present on only
        ''' some accounts totals just those accounts.
        ''' </summary>
        Function PeriodCostCenterTotal(PeriodIndex As Integer) As Decimal
            Dim dTot As Decimal = 0
            For Each ty As PELRAVELAccount In ChildAccounts
                Dim thisPeriod As PELRAVELPeriodAmounts = ty.GetPeriodAmount(PeriodIndex)
                If Not thisPeriod Is Nothing Then
                    dTot = dTot + thisPeriod.Total
                End If
            Next
            Return dTot
        End Function
        ''' <summary>
        ''' Same as CostCenterTotal, but over YTDTotal.
        ''' </summary>
        Function YTDCostCenterTotal() As Decimal
            Dim dTot As Decimal = 0
            For Each ty As PELRAVELAccount In ChildAccounts
                dTot = dTot + ty.YTDTotal
            Next
            Return dTot
        End Function
        ''' <summary>
        ''' Stored value only; nothing in this class derives it from the child accounts.
        ''' </summary>
        Public Property NetIncome As Decimal
            Get
                Return mNetIncome
            End Get
            Set(value As Decimal)
                mNetIncome = value
            End Set
        End Property
        Public Property RENetIncome As Decimal
            Get
                Return mRENetIncome
            End Get
            Set(value As Decimal)
                mRENetIncome = value
            End Set
        End Property
    End Class
#End Region

#Region "PELRAVELCategory"
    ''' <summary>
    ''' A named group of account types; its functions total, per cost centre, the accounts whose
    ''' AccountID appears in AccountTypes.
    ''' </summary>
    Public Class PELRAVELCategory
        Private mCategoryName As String = ""
        Private mAccountTypes As ArrayList
        Private mCCTots As ArrayList
        Private mYTDCCTots As ArrayList

        Public Sub New(sName As String)
            mCategoryName = sName
        End Sub
        Public Property CategoryName As String
            Get
                Return mCategoryName
            End Get
            Set(value As String)
                mCategoryName = value
            End Set
        End Property
        ''' <summary>
        ''' Created on first read, like the other lazy lists, so GetCategory can add to it without a
        ''' prior assignment.
        ''' </summary>
        Public Property AccountTypes As ArrayList
            Get
                If mAccountTypes Is Nothing Then
                    mAccountTypes = New ArrayList
                End If
                Return mAccountTypes
            End Get
            Set(value As ArrayList)
                mAccountTypes = value
            End Set
        End Property
        ''' <summary>
        ''' For each account of the cost centre, adds its Total once per matching account type.
        ''' Example: accounts 10 (Total 50) and 20 (Total 30), with types {10}, give ID = the cost
        ''' centre's ID and Total = 50.
        ''' </summary>
        Function GetCostCenterTotal(cc As PELRAVELObject) As PELRAVELTotal
            Dim dTot As Decimal
            Dim bContains As Boolean = False
            For Each ty As PELRAVELAccount In cc.ChildAccounts
                ' An AccountID listed twice in AccountTypes would count that account twice;
                ' GetCategory only adds an ID that is not already present.
                For Each ty1 As PELRAVELAccountType In AccountTypes
                    If ty1.AccountID = ty.AccountID Then
                        dTot = dTot + ty.Total
                        bContains = True
                    End If
                Next
            Next
            ' Returning Nothing rather than a zero total lets callers tell "no accounts in this
            ' category" apart from "accounts that net to zero".
            If bContains Then
                Return New PELRAVELTotal With {.ID = cc.CostCenterID, .Total = dTot}
            Else : Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Same matching as GetCostCenterTotal, but sums each matched account's amount for one
        ''' period.
        ''' </summary>
        Function GetPeriodCostCenterTotal(cc As PELRAVELObject, PeriodIndex As Integer) As PELRAVELTotal
            Dim dTot As Decimal
            Dim bContains As Boolean = False
            For Each ty As PELRAVELAccount In cc.ChildAccounts
                For Each ty1 As PELRAVELAccountType In AccountTypes
                    If ty1.AccountID = ty.AccountID Then
                        Dim thisPeriod As PELRAVELPeriodAmounts = ty.GetPeriodAmount(PeriodIndex)
                        If Not thisPeriod Is Nothing Then
                            dTot = dTot + thisPeriod.Total
                        End If
                        ' Set even when the account has no amount for that period, so a matching
                        ' account without the period yields a total of 0, not Nothing.
                        bContains = True
                    End If
                Next
            Next
            If bContains Then
                Return New PELRAVELTotal With {.ID = cc.CostCenterID, .Total = dTot}
            Else : Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Same matching as GetCostCenterTotal, summing YTDTotal instead.
        ''' </summary>
        Function GetYTDCostCenterTotal(cc As PELRAVELObject) As PELRAVELTotal
            Dim dTot As Decimal
            Dim bContains As Boolean = False
            For Each ty As PELRAVELAccount In cc.ChildAccounts
                For Each ty1 As PELRAVELAccountType In AccountTypes
                    If ty1.AccountID = ty.AccountID Then
                        dTot = dTot + ty.YTDTotal
                        bContains = True
                    End If
                Next
            Next
            If bContains Then
                Return New PELRAVELTotal With {.ID = cc.CostCenterID, .Total = dTot}
            Else : Return Nothing
            End If
        End Function
    End Class
#End Region

#Region "PELRAVELPrimaryType"
    ''' <summary>
    ''' Top-level grouping: a name, the categories built from data rows and the cost centres whose
    ''' account totals are added up.
    ''' </summary>
    Public Class PELRAVELPrimaryType

        Private mName As String = "" 'Report Classification or primary Type

        Private mCategories As ArrayList
        Private mTotal As Decimal = 0.0

        Private mCostCenters As ArrayList


        'The following function returns the category associated with this primary type.
        Function GetCategory(dr As DataRow) As PELRAVELCategory
            ' Finds or creates the category named in the row, then makes sure the row's AccountID
            ' is listed under it; the row must have CategoryName, AccountID, AccountName and
            ' AccountNumber columns.
            Dim thisCategory As PELRAVELCategory = Nothing
            ' A blank category name is written back into the DataRow itself as "Other", so the
            ' caller's row is changed as well as grouped.
            If AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True) = "" Then
                dr("CategoryName") = "Other"
            End If
            For Each ty As PELRAVELCategory In Categories
                ' Matching trims and ignores case, so " Payroll" and "payroll" land in the same
                ' category.
                If ty.CategoryName.Trim.ToLower = AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True).Trim.ToLower Then
                    thisCategory = ty
                    Exit For
                End If
            Next
            If thisCategory Is Nothing Then
                ' A new category keeps the row's name as given, untrimmed, and later rows match it
                ' through the trimmed, lower-case comparison above.
                Dim nCategory As New PELRAVELCategory(AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True))
                Categories.Add(nCategory)
                thisCategory = nCategory
            End If
            '======================================================================
            'At this point a category is found or has been created. Now add an 
            ' account type if necessary.
            '======================================================================
            Dim bFound As Boolean = False
            ' Account types are deduplicated by AccountID within the category, which keeps the
            ' category total functions from counting an account twice.
            For Each ty As PELRAVELAccountType In thisCategory.AccountTypes
                If ty.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True) Then
                    bFound = True
                    Exit For
                End If
            Next
            If bFound = False Then
                ' Account types built here always show the account number in ToString.
                Dim nType As New PELRAVELAccountType(True)
                nType.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True)
                nType.AccountName1 = AlmeVo.xNullFunctions.sNull(dr("AccountName"), 0, True)
                nType.AccountNumber1 = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"), 0, True)
                thisCategory.AccountTypes.Add(nType)
            End If
            Return thisCategory
        End Function
        Public Sub New(sname As String)
            mName = sname
        End Sub
        Public Property Name As String
            Get
                Return mName
            End Get
            Set(value As String)
                mName = value
            End Set
        End Property
        ''' <summary>
        ''' Lazily created so GetCategory's loop and Add work on a fresh object.
        ''' </summary>
        Public Property Categories As ArrayList
            Get
                If mCategories Is Nothing Then
                    mCategories = New ArrayList
                End If
                Return mCategories
            End Get
            Set(value As ArrayList)
                mCategories = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the backing field directly, so CostCenters must have been read or assigned first;
        ''' otherwise mCostCenters is Nothing and For Each throws a NullReferenceException. The same
        ''' holds for YTDTotal and HasItems.
        ''' </summary>
        Public ReadOnly Property Total As Decimal
            Get
                Dim dTot As Decimal = 0
                For Each ty As PELRAVELObject In mCostCenters
                    dTot = dTot + ty.CostCenterTotal
                Next
                Return dTot
            End Get
        End Property
        Public ReadOnly Property YTDTotal As Decimal
            Get
                Dim dTot As Decimal = 0
                For Each ty As PELRAVELObject In mCostCenters
                    dTot = dTot + ty.YTDCostCenterTotal
                Next
                Return dTot
            End Get
        End Property
        ''' <summary>
        ''' True as soon as any cost centre has at least one child account; the inner loop only
        ''' tests whether that list is empty.
        ''' </summary>
        Public ReadOnly Property HasItems As Boolean
            Get
                Dim bReturn As Boolean = False
                For Each ty As PELRAVELObject In mCostCenters
                    For Each ty1 In ty.ChildAccounts
                        bReturn = True
                        Exit For
                    Next
                    ' Stops the outer loop once the inner loop has found an account.
                    If bReturn = True Then Exit For
                Next
                Return bReturn
            End Get
        End Property
        ''' <summary>
        ''' Reading this property creates the list, which also satisfies the precondition of Total,
        ''' YTDTotal and HasItems.
        ''' </summary>
        Public Property CostCenters As ArrayList
            Get
                If mCostCenters Is Nothing Then
                    mCostCenters = New ArrayList
                End If
                Return mCostCenters
            End Get
            Set(value As ArrayList)
                mCostCenters = value
            End Set
        End Property

    End Class
#End Region

#Region "AccountInfo"

    ''' <summary>
    ''' A posted account within a cost centre: stored current, year-to-date and budget amounts,
    ''' per-period amounts and optional child accounts.
    ''' </summary>
    Public Class PELRAVELAccount
        Private mAccountID As Integer = 0
        Private mAccountName As String = ""
        Private mAccountNumber As String = ""
        Private mTotal As Decimal = 0
        Private mYTDTotal As Decimal = 0
        Private mBudgeted As Decimal = 0
        Private mYTDBudgeted As Decimal = 0
        Private mChildren As ArrayList

        Private mCostCenterID As Integer = 0
        Private mShowAccountNumber As Boolean = False
        Private mARPeriodAmounts As ArrayList
        ''' <summary>
        ''' The flag only affects ToString.
        ''' </summary>
        Public Sub New(bShowAccountNumber As Boolean)
            mShowAccountNumber = bShowAccountNumber
        End Sub
        ''' <summary>
        ''' Created on first read, so GetPeriodAmount can loop without a Nothing check.
        ''' </summary>
        Public Property PeriodAmounts As ArrayList
            Get
                If mARPeriodAmounts Is Nothing Then
                    mARPeriodAmounts = New ArrayList
                End If
                Return mARPeriodAmounts
            End Get
            Set(value As ArrayList)
                mARPeriodAmounts = value
            End Set
        End Property
        ''' <summary>
        ''' Returns the first entry whose PeriodIndex matches, or Nothing. Callers skip a Nothing
        ''' result, so a missing period counts as zero in their totals.
        ''' </summary>
        Function GetPeriodAmount(PeriodIndex As Integer) As PELRAVELPeriodAmounts
            For Each ty As PELRAVELPeriodAmounts In PeriodAmounts
                If ty.PeriodIndex = PeriodIndex Then
                    Return ty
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
        Public Property ChildAccounts As ArrayList
            Get
                If mChildren Is Nothing Then
                    mChildren = New ArrayList
                End If
                Return mChildren
            End Get
            Set(value As ArrayList)
                mChildren = value
            End Set
        End Property
        Public Property Total As Decimal
            Get
                Return mTotal
            End Get
            Set(value As Decimal)
                mTotal = value
            End Set
        End Property
        Public Property YTDTotal As Decimal
            Get
                Return mYTDTotal
            End Get
            Set(value As Decimal)
                mYTDTotal = value
            End Set
        End Property
        Public Property Budgeted As Decimal
            Get
                Return mBudgeted
            End Get
            Set(value As Decimal)
                mBudgeted = value
            End Set
        End Property
        Public Property YTDBudgeted As Decimal
            Get
                Return mYTDBudgeted
            End Get
            Set(value As Decimal)
                mYTDBudgeted = value
            End Set
        End Property
        ''' <summary>
        ''' Own Total plus each child's CalculatedTotal, recursively. Example: Total 100 with
        ''' children whose calculated totals are 20 and 30 gives 150.
        ''' </summary>
        Public ReadOnly Property CalculatedTotal As Decimal
            Get
                'Used when this account is the parent account in the configuration.
                Dim dTot As Decimal = 0
                'Add this value to the indiv items and calculated values of the child accounts.
                For Each ty As ReportAccount In ChildAccounts
                    ' Each item in ChildAccounts is cast to ReportAccount here, so the list must
                    ' hold only that type or the loop throws an InvalidCastException.
                    dTot = dTot + ty.CalculatedTotal
                Next
                dTot = dTot + mTotal
                Return dTot
            End Get
        End Property
        Public Property CostCenterID As Integer
            Get
                Return mCostCenterID
            End Get
            Set(value As Integer)
                mCostCenterID = value
            End Set
        End Property
        ''' <summary>
        ''' With the flag set, number "4000" and name "Rent" give "4000 - Rent"; otherwise just
        ''' "Rent".
        ''' </summary>
        Public Overrides Function ToString() As String
            If mShowAccountNumber Then
                Return mAccountNumber & " - " & mAccountName
            Else : Return mAccountName
            End If
        End Function
    End Class
    ''' <summary>
    ''' One period's actual and budget amounts for an account, keyed by PeriodIndex.
    ''' </summary>
    Public Class PELRAVELPeriodAmounts
        Private mTotal As Decimal = 0
        Private mBudgetTotal As Decimal = 0
        Private mPeriodIndex As Integer = 0
        Public Property Total As Decimal
            Get
                Return mTotal
            End Get
            Set(value As Decimal)
                mTotal = value
            End Set
        End Property
        Public Property BudgetTotal As Decimal
            Get
                Return mBudgetTotal
            End Get
            Set(value As Decimal)
                mBudgetTotal = value
            End Set
        End Property
        ''' <summary>
        ''' The key GetPeriodAmount matches on; it defaults to 0, so an entry whose index is never
        ''' set is found as period 0.
        ''' </summary>
        Public Property PeriodIndex As Integer
            Get
                Return mPeriodIndex
            End Get
            Set(value As Integer)
                mPeriodIndex = value
            End Set
        End Property

    End Class

#End Region

#Region "AccountType"
    ''' <summary>
    ''' A category member that identifies an account by AccountID, with a display name and number,
    ''' and sorts by account number.
    ''' </summary>
    Public Class PELRAVELAccountType
        Implements IComparable

        Private mAccountID As Integer = 0
        Private mAccountName As String = ""
        Private mAccountNumber As String = ""
        Private mChildren As ArrayList
        Private mShowAccountNumber As Boolean = False

        Public Sub New(bShowAccountNumber As Boolean)
            mShowAccountNumber = bShowAccountNumber
        End Sub
        Public Property AccountID As Integer
            Get
                Return mAccountID
            End Get
            Set(value As Integer)
                mAccountID = value
            End Set
        End Property
        ''' <summary>
        ''' The names end in 1 but simply hold the account name and number.
        ''' </summary>
        Public Property AccountName1 As String
            Get
                Return mAccountName
            End Get
            Set(value As String)
                mAccountName = value
            End Set
        End Property
        Public Property AccountNumber1 As String
            Get
                Return mAccountNumber
            End Get
            Set(value As String)
                mAccountNumber = value
            End Set
        End Property
        Public Property ChildAccounts As ArrayList
            Get
                If mChildren Is Nothing Then
                    mChildren = New ArrayList
                End If
                Return mChildren
            End Get
            Set(value As ArrayList)
                mChildren = value
            End Set
        End Property
        Public Overrides Function ToString() As String
            If mShowAccountNumber Then
                Return mAccountNumber & " - " & mAccountName
            Else : Return mAccountName
            End If
        End Function


        ''' <summary>
        ''' Orders by account number. A longer number sorts after a shorter one ("100" after "99");
        ''' equal lengths compare digit by digit. Example: "1200" against "1150": first digits
        ''' equal, then 2 &gt; 1, so the result is 1.
        ''' </summary>
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            Try
                ' The implicit cast throws when obj is not a PELRAVELAccountType, which the Catch
                ' turns into 0.
                Dim thisObj As PELRAVELAccountType = obj
                Dim sNumber As String = Me.AccountNumber1
                Dim sNumber1 As String = thisObj.AccountNumber1
                If sNumber.Length > sNumber1.Length Then
                    Return 1
                ElseIf sNumber.Length < sNumber1.Length Then
                    Return -1
                Else
                    ' Walks the numbers from the left and returns at the first differing digit, so
                    ' for equal lengths the leftmost difference decides.
                    For x As Integer = 0 To sNumber.Length - 1
                        Dim c1 As String = sNumber.Chars(x)
                        Dim c2 As String = sNumber1.Chars(x)
                        ' A non-digit at a position in either number, such as "12-4" against
                        ' "1234", hands the whole comparison to String.Compare of the full
                        ' strings, even when earlier digits were equal.
                        If IsNumeric(c1) And IsNumeric(c2) Then
                            ' The one-character digit string converts to its numeric value, so "7"
                            ' becomes 7.
                            Dim i1 As Integer = c1
                            Dim i2 As Integer = c2
                            If i1 > i2 Then
                                Return 1
                            ElseIf i1 < i2 Then
                                Return -1
                            End If
                        Else
                            Return String.Compare(sNumber, sNumber1)
                        End If
                    Next
                End If
            Catch
                ' Any exception makes the two items compare as equal instead of stopping the sort.
                ' That covers obj being Nothing or not a PELRAVELAccountType, and an account number
                ' of Nothing.
                Return 0
            End Try
            ' Reached when both numbers have the same length and every position holds equal
            ' digits.
            Return 0
        End Function
    End Class
#End Region

#Region "PELRAVELTotal"
    ''' <summary>
    ''' Pairs a cost centre ID with a total, as returned by the PELRAVELCategory totals.
    ''' </summary>
    Public Class PELRAVELTotal
        Private mID As Integer
        Private mTot As Decimal
        Public Property ID As Integer
            Get
                Return mID
            End Get
            Set(value As Integer)
                mID = value
            End Set
        End Property
        Public Property Total As Decimal
            Get
                Return mTot
            End Get
            Set(value As Decimal)
                mTot = value
            End Set
        End Property
    End Class
#End Region

#Region "SummaryObject"
    ''' <summary>
    ''' Budget and actual inputs for a summary, with derived net, cash balance and difference
    ''' figures.
    ''' </summary>
    Public Class SummaryObject
        Private mInflowBudget As Decimal = 0.0
        Private mInflowActual As Decimal = 0.0
        Private mExpenseBudget As Decimal = 0.0
        Private mExpenseActual As Decimal = 0.0
        Private mStartingBalanceBudget As Decimal = 0.0
        Private mStartingBalanceActual As Decimal = 0.0
        Private mGLBudget As Decimal = 0.0
        Private mGLActual As Decimal = 0.0
        Public Property InflowBudget As Decimal
            Get
                Return mInflowBudget
            End Get
            Set(value As Decimal)
                mInflowBudget = value
            End Set
        End Property
        Public Property InflowActual As Decimal
            Get
                Return mInflowActual
            End Get
            Set(value As Decimal)
                mInflowActual = value
            End Set
        End Property
        Public Property ExpenseBudget As Decimal
            Get
                Return mExpenseBudget
            End Get
            Set(value As Decimal)
                mExpenseBudget = value
            End Set
        End Property
        Public Property ExpenseActual As Decimal
            Get
                Return mExpenseActual
            End Get
            Set(value As Decimal)
                mExpenseActual = value
            End Set
        End Property
        Public Property StartingBalanceBudget As Decimal
            Get
                Return mStartingBalanceBudget
            End Get
            Set(value As Decimal)
                mStartingBalanceBudget = value
            End Set
        End Property
        Public Property StartingBalanceActual As Decimal
            Get
                Return mStartingBalanceActual
            End Get
            Set(value As Decimal)
                mStartingBalanceActual = value
            End Set
        End Property
        ''' <summary>
        ''' Inflow minus expense: inflow budget 1000 and expense budget 600 give 400.
        ''' </summary>
        Public ReadOnly Property NetBudget As Decimal
            Get
                Return mInflowBudget - mExpenseBudget
            End Get
        End Property
        ''' <summary>
        ''' The actual inflow has its sign reversed before the expense is subtracted: InflowActual
        ''' -1000 and ExpenseActual 600 give 1000 - 600 = 400, while InflowActual +1000 would give
        ''' -1600.
        ''' </summary>
        Public ReadOnly Property NetActual As Decimal
            Get
                Return mInflowActual * -1 - mExpenseActual
            End Get
        End Property
        Public Property GainLossBudget As Decimal
            Get
                Return mGLBudget
            End Get
            Set(value As Decimal)
                mGLBudget = value
            End Set
        End Property
        Public Property GainLossActual As Decimal
            Get
                Return mGLActual
            End Get
            Set(value As Decimal)
                mGLActual = value
            End Set
        End Property

        ''' <summary>
        ''' Built from GainLossBudget, which callers set, not from NetBudget: a gain/loss of 300 on
        ''' a starting balance of 5000 gives 5300.
        ''' </summary>
        Public ReadOnly Property CashBalanceBudget() As Decimal

            Get
                Return GainLossBudget + mStartingBalanceBudget
            End Get
        End Property
        ''' <summary>
        ''' Same as CashBalanceBudget on the actual side: 400 plus 5000 gives 5400.
        ''' </summary>
        Public ReadOnly Property CashBalanceActual() As Decimal

            Get
                Return GainLossActual + mStartingBalanceActual
            End Get
        End Property
        ''' <summary>
        ''' Positive when the actual cash balance exceeds the budgeted one: 5400 against 5300 gives
        ''' 100.
        ''' </summary>
        Public ReadOnly Property MoreLess() As Decimal

            Get
                Return CashBalanceActual - CashBalanceBudget
            End Get
        End Property

    End Class
#End Region

End Namespace
