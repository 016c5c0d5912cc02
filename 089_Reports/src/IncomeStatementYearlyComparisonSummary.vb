' Produces an HTML income statement that compares year-to-date actual balances across a run of
' fiscal years and adds a budget column for the current fiscal year. RunReport reads the client's
' fiscal start month and cost centres, then writes the style block. It builds one date range per
' year and loads balances for each range, merging them into one table that has a column per year.
' After loading the budget it calls ParseOutData, which groups top-level accounts into four
' PrimaryType buckets, and then RunHTMLReport, which renders them. The style step assigns mHTML
' and the report step appends to it, so that order is required. When a UserReportDefinition is
' supplied, the HTML steps produce nothing.
Imports Common_Objects
Imports System.Text
''' <summary>
''' The report object is built with its parameters, and RunReport then does everything: queries,
''' merging, grouping and HTML rendering.
''' </summary>
Public Class IncomeStatementYearlyComparisonSummary
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Holds the cost-centre table "CC", the merged per-year balances "ytdBalances" and the budget
    ''' rows "AnnualBudget".
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' The four buckets are rebuilt on each ParseOutData call and hold categories whose accounts
    ''' carry one amount per date range.
    ''' </summary>
    Private mIncome As PrimaryType
    Private mExpense As PrimaryType
    Private mReserveIncome As PrimaryType
    Private mReserveExpense As PrimaryType

    ''' <summary>
    ''' This starts at 1 and is handed to the scalar query in RunReport for the client's fiscal
    ''' start month. Every date range and the budget month offset depend on it.
    ''' </summary>
    Private mFYMonth As Integer = 1
    ''' <summary>
    ''' This is the first day of the fiscal year that contains the posting end date; its year labels
    ''' the budget column.
    ''' </summary>
    Private mFYStart As DateTime

    Private mBaseReportName As String = ""

    Private mPostingStart As DateTime
    Private mPostingEnd As DateTime
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    Private mURD As UserReportDefinition = Nothing

    ''' <summary>
    ''' These are parallel lists, where the ID at a given index matches the name at the same index.
    ''' </summary>
    Private mArCCS As ArrayList
    Private mArCCNames As ArrayList
    Private mCurCCName As String = ""
    ''' <summary>
    ''' This is the first year for which a comparison column is built. The range loop runs from here
    ''' to the posting end year.
    ''' </summary>
    Private mPriorStartYear As Integer = Date.Today.Year

    ''' <summary>
    ''' Pairs one fiscal-year date range with the DataSet that receives that range's balances.
    ''' Ranges are kept in year order, and a range's position in mArDateRanges is the column index
    ''' used throughout.
    ''' </summary>
    Private Class DateRangeIncomeObject
        Private mStartDate As DateTime
        Private mEndDAte As DateTime
        Private mDS As DataSet

        Public Property StartDate() As Date
            Get
                Return mStartDate
            End Get
            Set(ByVal Value As Date)
                mStartDate = Value
            End Set
        End Property

        Public Property EndDate() As Date
            Get
                Return mEndDAte
            End Get
            Set(ByVal Value As Date)
                mEndDAte = Value
            End Set
        End Property

        Public Property DS() As DataSet
            Get
                Return mDS
            End Get
            Set(ByVal Value As DataSet)
                mDS = Value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Filled in RunReport, oldest year first. Its Count sets how many actual columns, YTDItems
    ''' slots and GrandTotals slots exist.
    ''' </summary>
    Private mArDateRanges As List(Of DateRangeIncomeObject)

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "IncomeStatementYearlyComparison"
        End Get
    End Property

    ''' <summary>
    ''' Used when no UserReportDefinition is supplied, so mURD stays Nothing and the HTML steps
    ''' render.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As DateTime, ByVal dPostingEnd As DateTime, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal StartingPriorYear As Integer)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementYearlyComparison)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        ' The posting start is trimmed to midnight and the posting end is pushed to 23:59:59, so
        ' ranges include the whole last day.
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mPriorStartYear = StartingPriorYear

    End Sub

    ''' <summary>
    ''' This overload also stores a UserReportDefinition. A non-Nothing mURD makes every
    ''' HTML-writing method skip its output.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As DateTime, ByVal dPostingEnd As DateTime, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal StartingPriorYear As Integer, ByVal URD As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementYearlyComparison)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mPriorStartYear = StartingPriorYear
        mURD = URD

    End Sub
    ''' <summary>
    ''' Runs the whole pipeline in a fixed order: fiscal month, cost centres, style HTML, date
    ''' ranges, per-range balances, merge, budget, grouping, report HTML. Any step returning False
    ''' stops it with erMsg set. Unexpected exceptions are logged and rethrown.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using LoggingService.MethodTimeLogger.Log(Me.GetType.GetMethod("RunReport",
                                                        Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public,
                                                        Type.DefaultBinder,
                                                        New Type() {GetType(String).MakeByRefType}, Nothing), "Shared.Report Execution")

            Try


                Dim sSQL As String = ""
                mDSBalances = New DataSet

                ' The title is kept as it was before rendering.
                mBaseReportName = ReportTitle

                ' A missing ClientID becomes 1 through iNull, both here and in the later calls.
                sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(ClientID, 1)
                If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False

                ' Finds the calendar year in which the current fiscal year began. For example,
                ' with fiscal month 7 and posting end 2024-03-31, the month 3 is below 7, so iYear
                ' becomes 2023.
                Dim iYear As Integer = mPostingEnd.Year
                If mPostingEnd.Month < mFYMonth Then
                    iYear -= 1
                End If

                sSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(ClientID, 1)
                If Not DT.SelectFill(sSQL, "CC", mDSBalances, erMsg) Then Return False

                mArCCS = New ArrayList
                mArCCNames = New ArrayList
                ' Duplicate cost-centre IDs are skipped, and each name is added only alongside its
                ' ID, so the two lists stay aligned.
                For Each dr As DataRow In mDSBalances.Tables("CC").Rows
                    If Not mArCCS.Contains(AlmeVo.xNullFunctions.iNull(dr("CostCenterID"))) Then
                        mArCCS.Add(AlmeVo.xNullFunctions.iNull(dr("CostCenterID")))
                        mArCCNames.Add(AlmeVo.xNullFunctions.sNull(dr("CostCenterName")))
                    End If
                Next
                ' ID 0 with the name "Other" is appended after all loaded cost centres, so it is
                ' always the last entry.
                mArCCS.Add(0)
                mArCCNames.Add("Other")

                ' Continuing the example above, this gives 2023-07-01, and the budget header reads
                ' "2023 Budget".
                mFYStart = New DateTime(iYear, mFYMonth, 1, 0, 0, 0)

                ' This must run before RunHTMLReport, because this call assigns mHTML and the
                ' report appends to it.
                If Not RunHTMLStyleSection(erMsg) Then Return False

                'Build Date Ranges
                mArDateRanges = New List(Of DateRangeIncomeObject)
                ' Each year from mPriorStartYear through the posting end year yields at most one
                ' range. If the starting year is later than the posting end year, no ranges are
                ' built.
                For i As Integer = mPriorStartYear To mPostingEnd.Year
                    Dim dr As New DateRangeIncomeObject
                    ' A range starts on the first day of the fiscal month in year i.
                    dr.StartDate = New DateTime(i, mFYMonth, 1)
                    ' The end is the posting end moved back to year i, keeping its 23:59:59 time.
                    ' AddYears turns Feb 29 into Feb 28 in a non-leap year.
                    dr.EndDate = mPostingEnd.AddYears(-1 * (mPostingEnd.Year - i))

                    ' An end that falls before the fiscal start belongs to the next calendar year.
                    ' For example, with fiscal month 7 and posting end 2024-02-29, i=2023 first
                    ' gives 2023-02-28. That is moved to 2024-02-28 and then restored to
                    ' 2024-02-29 below.
                    If dr.EndDate <= dr.StartDate Then
                        dr.EndDate = dr.EndDate.AddYears(1)
                        If mPostingEnd.Month = 2 And mPostingEnd.Day = 29 And dr.EndDate.Year = mPostingEnd.Year Then
                            dr.EndDate = mPostingEnd
                        End If
                    End If
                    ' An end past the posting end is clipped to it when the range started before
                    ' the posting end.
                    If dr.EndDate > mPostingEnd And dr.StartDate < mPostingEnd Then
                        dr.EndDate = mPostingEnd
                    End If
                    ' A range starting after the posting end is dropped. With fiscal month 7 and
                    ' posting end 2024-02-29, the 2024 range starting 2024-07-01 is not added.
                    If dr.StartDate <= mPostingEnd Then
                        dr.DS = New DataSet
                        mArDateRanges.Add(dr)
                    End If

                Next

                ' Each range's balances are loaded into its own DataSet as "ytdBalances". The
                ' first failure stops the report.
                For Each dr As DateRangeIncomeObject In mArDateRanges
                    sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.dNull(dr.StartDate, 1) & "," & AlmeVo.xNullFunctions.dNull(dr.EndDate, 1)
                    If Not DT.SelectFill(sSQL, "ytdBalances", dr.DS, erMsg) Then Return False
                Next

                'Add Date Range Data to Primary total DS
                If mArDateRanges.Count > 0 Then
                    ' Clone copies only the schema, so the merged table starts empty, with the
                    ' columns of the last range's result.
                    mDSBalances.Tables.Add(mArDateRanges(mArDateRanges.Count - 1).DS.Tables("ytdBalances").Clone)
                End If
                ' This merges all ranges into one row per AccountID. Each range adds a column
                ' named by its start year, and its Balance is written into that column.
                For Each ds As DateRangeIncomeObject In mArDateRanges
                    ' A column added by name alone is a String column, so balances are stored as
                    ' text here and converted by decNull when read.
                    If Not mDSBalances.Tables("ytdBalances").Columns.Contains(ds.StartDate.Date.Year.ToString) Then
                        mDSBalances.Tables("ytdBalances").Columns.Add(ds.StartDate.Date.Year.ToString)
                    End If
                    For Each dsInner As DateRangeIncomeObject In mArDateRanges
                        If Not ds.DS.Tables("ytdBalances").Columns.Contains(ds.StartDate.Date.Year.ToString) Then
                            ds.DS.Tables("ytdBalances").Columns.Add(ds.StartDate.Date.Year.ToString)
                        End If
                    Next
                    ' If the AccountID already has a merged row, this range's balance fills its
                    ' year column and its TransactionCount is added to the running count. With
                    ' counts of 3 in 2022 and 2 in 2023, the merged row holds 5.
                    For Each dr As DataRow In ds.DS.Tables("ytdBalances").Rows
                        Dim bAdded As Boolean = False
                        For Each dr1 As DataRow In mDSBalances.Tables("ytdBalances").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(dr("AccountID"), 1))
                            bAdded = True
                            dr1(ds.StartDate.Date.Year.ToString) = dr("Balance")
                            dr1("TransactionCount") = AlmeVo.xNullFunctions.iNull(dr1("TransactionCount")) + AlmeVo.xNullFunctions.iNull(dr("TransactionCount"))
                        Next
                        ' A new account is copied into the merged table by position from this
                        ' range's row. Its balance is then written explicitly into the current
                        ' year's column.
                        If Not bAdded Then
                            mDSBalances.Tables("ytdBalances").Rows.Add(dr.ItemArray)
                            For Each dr1 As DataRow In mDSBalances.Tables("ytdBalances").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(dr("AccountID"), 1))
                                bAdded = True
                                dr1(ds.StartDate.Date.Year.ToString) = dr("Balance")
                            Next
                        End If
                    Next
                Next


                ' Each branch below sets StartMonth to 0, so the budget request always begins at
                ' the first fiscal month.
                Dim PostingStartMonth As Integer
                Dim StartMonth As Integer
                Dim iStartYear As Integer = iYear
                If iYear = mPostingStart.Year Then
                    If mPostingStart.Month > mFYMonth Then
                        PostingStartMonth = mPostingStart.Month - mFYMonth
                        StartMonth = 0
                    ElseIf mPostingStart.Month < mFYMonth Then
                        PostingStartMonth = 12 - mFYMonth - 1
                        StartMonth = 0
                    ElseIf mPostingStart.Month = mFYMonth Then
                        PostingStartMonth = mPostingStart.Month - mFYMonth
                        StartMonth = 0
                    End If
                Else
                    If mPostingStart.Month > mFYMonth Then
                        PostingStartMonth = mPostingStart.Month - mFYMonth
                        StartMonth = 0
                    ElseIf mPostingStart.Month < mFYMonth Then
                        PostingStartMonth = 12 - mFYMonth + mPostingStart.Month
                        StartMonth = 0
                    ElseIf mPostingStart.Month = mFYMonth Then
                        PostingStartMonth = mPostingStart.Month - mFYMonth
                        StartMonth = 0
                    End If
                End If

                ' Counts how many months the posting end lies after the fiscal start. With fiscal
                ' month 7 and posting end March, this is 12 - 7 + 3 = 8; with fiscal month 1 and
                ' June, it is 5; in the same month, it is 0.
                Dim PostingEndMonth As Integer
                If mPostingEnd.Month > mFYMonth Then
                    PostingEndMonth = mPostingEnd.Month - mFYMonth
                ElseIf mPostingEnd.Month < mFYMonth Then
                    PostingEndMonth = 12 - mFYMonth + mPostingEnd.Month
                ElseIf mPostingEnd.Month = mFYMonth Then
                    PostingEndMonth = 0
                End If

                ' The budget is requested for the fiscal year beginning in iStartYear, from month
                ' offset StartMonth to PostingEndMonth. The result is stored as "AnnualBudget" and
                ' read by ParseOutData and CreateChildAccount.
                sSQL = "EXEC [LoadReportingAccountBudgetedByRange] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.iNull(iStartYear, 1) & "," & AlmeVo.xNullFunctions.iNull(StartMonth, 1) & "," & AlmeVo.xNullFunctions.iNull(PostingEndMonth, 1)

                If Not DT.SelectFill(sSQL, "AnnualBudget", mDSBalances, erMsg) Then Return False


                ' Grouping needs the merged balances and the budget rows, so it runs only after
                ' both are loaded.
                If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False
                If Not RunHTMLReport(erMsg) Then Return False

                Return True
            Catch ex As Exception
                ' The exception is logged against this method and then rethrown unchanged to the
                ' caller.
                LoggingService.MethodTimeLogger.Fault(Me.GetType.GetMethod("RunReport",
                                                            Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public,
                                                            Type.DefaultBinder,
                                                            New Type() {GetType(String).MakeByRefType}, Nothing), ex)
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' For each date range, sums every top-level account with its direct children and keeps those
    ''' with activity. The result is placed in the matching bucket and category, with one
    ''' IncomeComparisonAccount per AccountID per category. Any exception is turned into erMsg and a
    ''' False result.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
        Try
            ' The buckets are recreated here, so calling this twice does not double the accounts.
            mIncome = New PrimaryType("Income")
            mExpense = New PrimaryType("Expense")
            mReserveIncome = New PrimaryType("Reserve Income")
            mReserveExpense = New PrimaryType("Reserve Expense")

            ' The outer loop is per range, so each account is visited once per year. Its slot for
            ' that year is filled at the range's index.
            For Each dRange As DateRangeIncomeObject In mArDateRanges
                ' Only top-level rows are walked, in sort, category and account-number order.
                ' Child rows contribute only through the parent sum below.
                For Each dr As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = 0  OR ParentID IS NULL", "SortOrder, CategoryName, AccountNumber")
                    Dim dBalance As Decimal = AlmeVo.xNullFunctions.decNull(dr(dRange.StartDate.Year.ToString), 0, True)
                    Dim iTransactionCount As Integer = AlmeVo.xNullFunctions.iNull(dr("TransactionCount"))

                    ' Direct children add their balance for the same year and their transaction
                    ' count. Deeper descendants are not included.
                    For Each dr1 As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & AlmeVo.xNullFunctions.iNull(dr("AccountID")))
                        dBalance += AlmeVo.xNullFunctions.decNull(dr1(dRange.StartDate.Year.ToString), 0, True)
                        iTransactionCount += AlmeVo.xNullFunctions.iNull(dr1("TransactionCount"))
                    Next

                    'Build Budget Data
                    For Each dr2 As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(dr("AccountID")))
                        ' Each budget row with a positive amount counts as one extra transaction,
                        ' so a budgeted account with no postings is still shown.
                        If AlmeVo.xNullFunctions.decNull(dr2("BudgetedAmount")) > 0 Then
                            iTransactionCount += 1
                        End If
                    Next

                    ' TransactionCount in the merged row is the sum across all ranges. An account
                    ' with activity in any year is therefore kept for every year, with zero where
                    ' it had no balance.
                    If iTransactionCount > 0 Or dBalance > 0 Then
                        ' Balance-sheet account types are excluded. Any other type that matches
                        ' none of the four checks leaves pt as Nothing and is skipped.
                        If Not IsBalanceSheetItem(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                            Dim pt As PrimaryType = Nothing
                            If IsIncome(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                pt = mIncome
                            ElseIf IsExpense(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                pt = mExpense
                            ElseIf IsReserveIncome(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                pt = mReserveIncome
                            ElseIf IsReserveExpense(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                pt = mReserveExpense
                            End If

                            ' GetCategory may return Nothing, in which case the account is not
                            ' placed anywhere.
                            If pt IsNot Nothing Then
                                Dim c As Category = pt.GetCategory(dr)
                                If c IsNot Nothing Then
                                    Dim ca As IncomeComparisonAccount = Nothing
                                    ' Looks for an account already created for this AccountID on
                                    ' an earlier range, so later years reuse it.
                                    For Each ch As IncomeComparisonAccount In c.ChildAccounts
                                        If ch.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID")) Then
                                            ca = ch
                                            Exit For
                                        End If
                                    Next
                                    'Make sure this sub account was added before continuing
                                    If ca Is Nothing Then
                                        ' A new account starts with a zero in every year slot and
                                        ' the full budget. The current year's balance is written
                                        ' just below.
                                        ca = CreateChildAccount(dr, dBalance)
                                        c.ChildAccounts.Add(ca)
                                    End If

                                    ' The range's position in mArDateRanges is the YTDItems slot
                                    ' and the output column for that year.
                                    ca.YTDItems(mArDateRanges.IndexOf(dRange)) = dBalance


                                End If
                            End If
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            ' Only the message is kept for the caller, and the buckets may be partly filled.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Any exception is passed on to the caller.
    ''' </summary>
    Private Function CreateChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal) As IncomeComparisonAccount
        ' Builds an account from the row's ID, name and number, with zeros for every year and its
        ' budget.
        Try
            Dim ca As New IncomeComparisonAccount
            ca.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"))
            ca.AccountName = AlmeVo.xNullFunctions.sNull(dr("AccountName"))
            ca.AccountNumber = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"))

            ' One zero per range, so indexed writes in ParseOutData stay within the list.
            ca.YTDItems = New ArrayList
            For Each DateRange As DateRangeIncomeObject In mArDateRanges
                ca.YTDItems.Add(0D)
            Next

            ' Every budget row for the account is added together. For example, rows of 100 and 250
            ' give a YTDBudget of 350.
            For Each dr2 As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(ca.AccountID, 1))
                ca.YTDBudget += AlmeVo.xNullFunctions.decNull(dr2("BudgetedAmount"), ,)
            Next

            Return ca
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds an account without year slots, where the budget is assigned rather than summed, so
    ''' the last matching row wins. Any exception returns Nothing.
    ''' </summary>
    Private Function CreateYTDChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Integer, ByVal bShowAccountNumber As Boolean) As IncomeComparisonAccount
        Try
            Dim ca As New IncomeComparisonAccount
            ca.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"))
            ca.AccountName = AlmeVo.xNullFunctions.sNull(dr("AccountName"))
            ca.AccountNumber = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"))

            For Each dr2 As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(ca.AccountID, 1))
                ca.YTDBudget = AlmeVo.xNullFunctions.decNull(dr2("BudgetedAmount"), ,)
            Next


            Return ca
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes the document head and the CSS classes used by the report table, including header,
    ''' body, total, grand and paragraph styles. This replaces mHTML, so it must run before any
    ''' appending. It writes nothing when mURD is set.
    ''' </summary>
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean
        If mURD Is Nothing Then
            Try
                Dim HTML As New System.Text.StringBuilder
                HTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                HTML.Append("<head><title></title>")
                HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                HTML.Append("</script></head><body>")
                HTML.Append("<style type=""text/css"">")
                HTML.Append(vbNewLine)
                HTML.Append("table.headerStyle {")
                HTML.Append(vbNewLine)
                HTML.Append("background-color: white;")
                HTML.Append(vbNewLine)
                HTML.Append("}")
                HTML.Append(vbNewLine)
                HTML.Append("table.headerStyle th {")
                HTML.Append(vbNewLine)
                HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
                HTML.Append("}")
                HTML.Append(vbNewLine)
                HTML.Append("table.headerStyle td {")
                HTML.Append(vbNewLine)
                HTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                HTML.Append("}")
                HTML.Append(vbNewLine)
                HTML.Append("table.bodyStyle {")
                HTML.Append(vbNewLine)
                HTML.Append("background-color: white;")
                HTML.Append(vbNewLine)
                HTML.Append("}")
                HTML.Append(vbNewLine)
                HTML.Append("table.bodyStyle th {")
                HTML.Append(vbNewLine)
                HTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbNewLine)
                HTML.Append("border-bottom-width:2px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-left-width:0px;}")
                HTML.Append(vbNewLine)
                HTML.Append("table.bodyStyle td.header {")
                HTML.Append(vbNewLine)
                HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                HTML.Append("}")
                HTML.Append(vbNewLine)
                HTML.Append("table.bodyStyle td {")
                HTML.Append(vbNewLine)
                ' This spreadsheet number-format property asks spreadsheet applications that open
                ' the HTML to treat cells as text.
                HTML.Append("mso-number-format:\@;")
                HTML.Append(vbNewLine)
                HTML.Append("font-family:Arial;font-size:8pt;}")
                ' Inside a print media rule, the table head repeats on each printed page.
                HTML.Append("@media print {")
                HTML.Append("thead {display: table-header-group;}")
                HTML.Append("}")
                HTML.Append(vbNewLine)
                HTML.Append("table.bodyStyle td.total {")
                HTML.Append(vbNewLine)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbNewLine)
                HTML.Append("border-bottom-width:0px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-left-width:0px;}")

                HTML.Append("table.bodyStyle td.grand {")
                HTML.Append(vbNewLine)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbNewLine)
                HTML.Append("border-bottom-width:0px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-left-width:0px;}")

                HTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

                HTML.Append("p.BorderAround {")
                HTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbNewLine)
                HTML.Append("border-bottom-width:2px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-right-width:2px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-left-width:1px;}")

                HTML.Append("p.underline {")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbNewLine)
                HTML.Append("border-bottom-width:2px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbNewLine)
                HTML.Append("border-left-width:0px;}")
                HTML.Append(vbNewLine)
                HTML.Append("p.break { page-break-before: always; }")
                HTML.Append(vbNewLine)
                HTML.Append("</style>")

                HTML.Append(vbNewLine)
                ' Assignment, not append: any earlier content of mHTML is discarded.
                mHTML = HTML.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If
        Return True

    End Function

    ''' <summary>
    ''' Appends the report table to mHTML. The head has title rows and one "Actual" column per range
    ''' plus a budget column, followed by the income, expense, optional reserve sections and the
    ''' net-income lines. It runs only when mURD is Nothing, and needs ParseOutData to have filled
    ''' the buckets.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using LoggingService.MethodTimeLogger.Log(Me.GetType.GetMethod("RunHTMLReport",
                                                        Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public,
                                                        Type.DefaultBinder,
                                                        New Type() {GetType(String).MakeByRefType}, Nothing), "Shared.Report Execution")

            Dim bShowIncome As Boolean = True
            Dim bShowExpenses As Boolean = True
            Dim bShowNetIncome As Boolean = True

            If mURD Is Nothing Then
                Try

                    Dim HTML As New System.Text.StringBuilder
                    HTML.Append("<table width = ""100%"" border = ""0"">")
                    HTML.Append(vbNewLine)


                    HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                    ' One label column, one column per date range, and one budget column. Three
                    ' ranges therefore give 5 columns.
                    Dim iColCount As Integer = 2 + mArDateRanges.Count
                    Dim sCol1Wid As String = """25%"""
                    Dim sColWid As String = """8%"""


                    HTML.Append("<thead>")
                    'Add Title
                    HTML.Append("<tr><td class=""header"" colspan=""" & iColCount.ToString & """>" & System.Net.WebUtility.HtmlEncode(ClientName) & "</th></tr>")
                    ' The client name and title are HTML-encoded, and the posting end date is
                    ' shown in short date format.
                    HTML.Append("<tr><td class=""header""  colspan=""" & iColCount.ToString & """>" & System.Net.WebUtility.HtmlEncode(ReportTitle) & "</th></tr>")
                    HTML.Append("<tr><td class=""header""  colspan=""" & iColCount.ToString & """>" & mPostingEnd.ToShortDateString & "</td></tr>")

                    HTML.Append("<tr>")


                    HTML.Append("<td>&nbsp;</td>")
                    ' Each actual column is labelled with its range's start year, matching the
                    ' merged column names.
                    For Each ds As DateRangeIncomeObject In mArDateRanges
                        HTML.Append("<td align=""right""><b>")
                        HTML.Append(ds.StartDate.Date.Year.ToString)
                        HTML.Append(" Actual</b></td>")
                    Next

                    ' The single budget column is labelled with the year of the current fiscal
                    ' year's start.
                    HTML.Append("<td align=""right""><b>")
                    HTML.Append(mFYStart.Year.ToString)
                    HTML.Append(" Budget</b></td>")

                    HTML.Append("</tr>")

                    HTML.Append("<tr>")
                    HTML.Append("<th >&nbsp;</th>")
                    For Each ds As DateRangeIncomeObject In mArDateRanges
                        HTML.Append("<th align=""right"">Year to Date</th>")
                    Next
                    HTML.Append("<th align=""right"">Year to Date</th>")
                    HTML.Append("</tr>")

                    HTML.Append("</thead>")

                    ' Each section call also fills that bucket's GrandTotals and GrandBudgetTotal.
                    ' The net-income lines below read those totals, so they must come after these
                    ' calls.
                    If Not AddPrimaryObjSection(mIncome, HTML, sCol1Wid, sColWid, iColCount, Nothing, Nothing, bShowNetIncome, bShowIncome, bShowExpenses, erMsg) Then Return False
                    If Not AddPrimaryObjSection(mExpense, HTML, sCol1Wid, sColWid, iColCount, Nothing, Nothing, bShowNetIncome, bShowIncome, bShowExpenses, erMsg) Then Return False
                    ' Both reserve sections, and the reserve net line, show when either reserve
                    ' type has items.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        ' A blank row separates the operating sections from the reserve sections.
                        HTML.Append("<tr><td>&nbsp;</td></tr>")
                        If Not AddPrimaryObjSection(mReserveIncome, HTML, sCol1Wid, sColWid, iColCount, Nothing, Nothing, bShowNetIncome, bShowIncome, bShowExpenses, erMsg) Then Return False
                        If Not AddPrimaryObjSection(mReserveExpense, HTML, sCol1Wid, sColWid, iColCount, Nothing, Nothing, bShowNetIncome, bShowIncome, bShowExpenses, erMsg) Then Return False
                    End If

                    ' The operating net line is always written. It subtracts expense totals from
                    ' the sign-adjusted income totals set by the section calls above.
                    AddNetIncomeLine(HTML, mIncome, mExpense, "Operating Net Income", Nothing)
                    ' Reserve GrandTotals are set only when the reserve sections ran, so the same
                    ' condition guards this line.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        AddNetIncomeLine(HTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                    End If

                    HTML.Append("<tr><td>&nbsp;</td></tr>")

                    ' The combined total appears only when reserves exist. Otherwise the operating
                    ' net line is the last figure.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        AddTotalNetIncomeLine(HTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
                    End If

                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    HTML.Append("</td></tr></table>")
                    HTML.Append("</td></tr></table>")
                    HTML.Append(vbNewLine)
                    ' Appended after the style block written earlier by RunHTMLStyleSection.
                    mHTML &= HTML.ToString

                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
            End If

            Return True
        End Using
    End Function


    ''' <summary>
    ''' Renders one bucket: a heading, one row per category with per-year actuals and the summed
    ''' budget, and a total row. It also stores the per-year totals in GrandTotals and adds the
    ''' budget total to GrandBudgetTotal for the net-income lines. Several parameters are passed in
    ''' but not read here.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As PrimaryType, ByRef HTML As System.Text.StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean
        If mURD Is Nothing Then
            Try
                Dim bOpposeValTest As Boolean = False
                ' Any bucket whose name contains "income", so both "Income" and "Reserve Income",
                ' has its actuals multiplied by -1. For example, an account total of -1500 is
                ' shown as $1,500.00, while budget amounts keep their sign.
                If PrimObj.Name.Trim.ToLower.Contains("income") Then bOpposeValTest = True
                'Add Grand Totals array list
                PrimObj.GrandTotals = New Collections.ArrayList
                ' GrandTotals is reset to one zero per range each call, so it reflects only this
                ' rendering.
                For Each ds As DateRangeIncomeObject In mArDateRanges
                    PrimObj.GrandTotals.Add(0D)
                Next

                'Add Primary Object Label
                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" colspan=""" & totColumnCount.ToString & """><b>")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b></td>")
                HTML.Append("</tr>")

                'Initialize Grand Total Array List and total variables
                Dim arGT As New ArrayList
                For Each ds As DateRangeIncomeObject In mArDateRanges
                    arGT.Add(0D)
                Next
                Dim GrandTotal As Decimal = 0

                'loop thru prime object categories
                For Each c As Category In PrimObj.Categories

                    ' This holds the per-year sums for one category, starting at zero for each
                    ' category.
                    Dim arTemp As New ArrayList
                    For Each ds As DateRangeIncomeObject In mArDateRanges
                        arTemp.Add(0D)
                    Next

                    Dim totBudget As Decimal = 0
                    'loop thru each category's child accounts and fill columns
                    For Each a As IncomeComparisonAccount In c.ChildAccounts
                        For Each ds As DateRangeIncomeObject In mArDateRanges
                            ' Slot i of each account's YTDItems is added into slot i of the
                            ' category sums. The values are boxed Decimals combined at run time.
                            arTemp(mArDateRanges.IndexOf(ds)) += a.YTDItems(mArDateRanges.IndexOf(ds))
                        Next
                        totBudget += a.YTDBudget
                    Next

                    'Write out Category row and values
                    HTML.Append("<tr>")
                    HTML.Append("<td class="""">")
                    HTML.Append(System.Net.WebUtility.HtmlEncode(c.CategoryName))
                    HTML.Append("</td>")
                    HTML.Append(vbNewLine)
                    For Each ds As DateRangeIncomeObject In mArDateRanges
                        HTML.Append("<td class="""" align=""right"">")
                        ' FormatCurrency uses the current culture with 2 decimals, and the sign is
                        ' flipped only for income buckets.
                        HTML.Append(FormatCurrency(arTemp(mArDateRanges.IndexOf(ds)) * IIf(bOpposeValTest, -1, 1), 2))
                        HTML.Append("</td>")
                    Next
                    HTML.Append("<td class="""" align=""right"">")
                    HTML.Append(FormatCurrency(totBudget, 2))
                    HTML.Append("</td>")

                    For i As Integer = 0 To arTemp.Count - 1
                        ' The bucket total per year collects the already sign-adjusted category
                        ' sums.
                        arGT(i) += arTemp(i) * IIf(bOpposeValTest, -1, 1)
                    Next


                    ' Budget totals are added without any sign change.
                    GrandTotal += totBudget
                Next

                For i As Integer = 0 To arGT.Count - 1
                    ' GrandTotals was just reset to zeros, so after this it equals the bucket's
                    ' per-year totals.
                    PrimObj.GrandTotals(i) += arGT(i)
                Next

                ' This is added to the existing value rather than replacing it, so rendering the
                ' same bucket twice would double the budget total.
                PrimObj.GrandBudgetTotal += GrandTotal

                'Add sub totals for primary object to each column
                HTML.Append("<tr>")
                HTML.Append("<td class=""total""><b>Total ")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b></td>")
                For i As Integer = 0 To arGT.Count - 1
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(arGT(i), 2))
                    HTML.Append("</td>")
                Next
                HTML.Append("<td class=""total"" align=""right"">")
                HTML.Append(FormatCurrency(GrandTotal, 2))
                HTML.Append("</td>")
                HTML.Append("</tr>")

                HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """>&nbsp;</td></tr>")

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If
        Return True
    End Function

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Add Net Income 
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub AddNetIncomeLine(ByRef HTML As System.Text.StringBuilder, ByVal PrimObjIncome As PrimaryType, ByVal PrimObjExpense As PrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)
        ' Requires GrandTotals on both buckets, as set by AddPrimaryObjSection. For example,
        ' income 10,000 and expense 7,500 in a year show 2,500.
        If mURD Is Nothing Then
            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")
            For i As Integer = 0 To mArDateRanges.Count - 1
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(PrimObjIncome.GrandTotals(i) - PrimObjExpense.GrandTotals(i), 2))
                HTML.Append("</td>")
            Next
            HTML.Append("<td align=""right"">")
            ' The budget net is taken from the buckets' budget totals, which keep the sign they
            ' have in the budget data.
            HTML.Append(FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If
    End Sub
    Private Sub AddTotalNetIncomeLine(ByRef HTML As System.Text.StringBuilder, ByVal PrimObjIncome As PrimaryType, ByVal PrimObjExpense As PrimaryType, ByVal PrimObjResIncome As PrimaryType, ByVal PrimObjResExpense As PrimaryType, ByRef dt As DataTable)
        'Initialize GrandTotals
        If PrimObjExpense.GrandTotals Is Nothing Then
            ' Any bucket whose section never ran gets zeros here, so the sum below can index every
            ' slot.
            PrimObjExpense.GrandTotals = New Collections.ArrayList
            For i As Integer = 0 To mArDateRanges.Count - 1
                PrimObjExpense.GrandTotals.Add(0D)
            Next

        End If
        If PrimObjIncome.GrandTotals Is Nothing Then
            PrimObjIncome.GrandTotals = New Collections.ArrayList
            For i As Integer = 0 To mArDateRanges.Count - 1
                PrimObjIncome.GrandTotals.Add(0D)
            Next
        End If
        If PrimObjResExpense.GrandTotals Is Nothing Then
            PrimObjResExpense.GrandTotals = New Collections.ArrayList
            For i As Integer = 0 To mArDateRanges.Count - 1
                PrimObjResExpense.GrandTotals.Add(0D)
            Next
        End If
        If PrimObjResIncome.GrandTotals Is Nothing Then
            PrimObjResIncome.GrandTotals = New Collections.ArrayList
            For i As Integer = 0 To mArDateRanges.Count - 1
                PrimObjResIncome.GrandTotals.Add(0D)
            Next
        End If

        ' Per year, the total is income minus expense plus reserve income minus reserve expense.
        ' For example, 10,000 - 7,500 + 1,000 - 400 gives 3,100.
        If mURD Is Nothing Then
            HTML.Append("<tr>")
            HTML.Append("<td>Total ")
            HTML.Append(System.Net.WebUtility.HtmlEncode(mNetIncomeLabel))
            HTML.Append("</td>")
            For Each ds As DateRangeIncomeObject In mArDateRanges
                HTML.Append("<td class=""grand"" align=""right"">")
                HTML.Append(FormatCurrency(((PrimObjIncome.GrandTotals(mArDateRanges.IndexOf(ds)) - PrimObjExpense.GrandTotals(mArDateRanges.IndexOf(ds))) + PrimObjResIncome.GrandTotals(mArDateRanges.IndexOf(ds))) - PrimObjResExpense.GrandTotals(mArDateRanges.IndexOf(ds)), 2))
                HTML.Append("</td>")
            Next

            HTML.Append("<td class=""grand"" align=""right"">")
            ' The budget total combines the four budget totals the same way.
            HTML.Append(FormatCurrency(((PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal) - PrimObjResExpense.GrandBudgetTotal, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If

    End Sub

End Class
