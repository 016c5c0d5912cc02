' Builds a month-by-month income statement for one client as an HTML string. RunReport reads the
' client's fiscal start month and loads one year-to-date balance table and one balance table per
' month into a shared DataSet. It then calls ParseOutData, which folds child rows into their
' parents and files each account under one of four CCPrimaryType trees when its account type
' matches. RunHTMLReport walks those trees and writes the page into mHTML, using a fixed layout
' when no user report definition is given and a column-ordered DataTable layout otherwise. A
' month's position in mARDateRanges is the period index shared by the table names, the stored
' period amounts and every renderer lookup.
Imports CommonClasses
Imports CaliberData.Collections
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions

''' <summary>
''' Holds report state between RunReport, which fills it, and RunHTMLReport, which reads it; which
''' rendering branch runs depends only on whether mURD is set.
''' </summary>
Public Class IncomeStatementTrend
    Inherits ReportBase

    ''' <summary>
    ''' Shared by RunReport and ParseOutData: holds a table named ytdBalances and one table per
    ''' month named Balances plus the month's zero-based position, such as Balances0 and Balances1
    ''' for a two-month range.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' These four trees are rebuilt by ParseOutData on each run, and each gets exactly one cost
    ''' center named Period; the net-income lines pair cost centers across trees by position.
    ''' </summary>
    Private mIncome As CCPrimaryType
    Private mExpense As CCPrimaryType
    Private mReserveIncome As CCPrimaryType
    Private mReserveExpense As CCPrimaryType
    ''' <summary>
    ''' Starts at 1 and is overwritten by the client's FYStartMonth in RunReport before the
    ''' fiscal-year start is computed.
    ''' </summary>
    Private mFYMonth As Integer = 1

    Private mPostingStart As Date
    Private mPostingEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' When Nothing, RunHTMLReport writes the fixed layout and the section helpers write rows; when
    ''' set, the DataTable layout runs and each helper returns True without writing, because each
    ''' one checks this field first.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    ''' <summary>
    ''' Ordered list of DateRangeObject months; a range's position here is its period index
    ''' everywhere else in the class.
    ''' </summary>
    Private mARDateRanges As ArrayList

    ''' <summary>
    ''' Leaves mURD Nothing, so the report renders in the fixed month-by-month layout.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dPostingStart As Date, dPostingEnd As Date, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean)
        MyBase.New(_cp, ReportTypes.IncomeStatementTrend)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        ' The start is cut to midnight so postings made earlier on the first day fall inside the
        ' range.
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        ' The end is pushed to 23:59:59 so the whole last day is included. The month ranges
        ' built in RunReport stop their last range on this end date.
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
    End Sub

    ''' <summary>
    ''' Same setup as the other constructor, plus a user report definition that switches
    ''' RunHTMLReport to the column-ordered layout.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dPostingStart As Date, dPostingEnd As Date, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal URD As UserReportDefinition)
        MyBase.New(_cp, ReportTypes.IncomeStatementTrend)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mURD = URD
    End Sub

    ''' <summary>
    ''' Fixed identifier for this report type, independent of the title passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "IncomeStatementTrend"
        End Get
    End Property

    ''' <summary>
    ''' Loads all balances, builds the account trees and renders the page, returning False with
    ''' erMsg when a query or step fails, while unexpected exceptions are logged and rethrown. The
    ''' steps must stay in this order, because ParseOutData reads the tables loaded here and
    ''' RunHTMLReport reads the trees ParseOutData builds.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Const NAME_OF_THIS_METHOD As String = "RunReport"
        ' The reflection lookup finds this method by name and its single ByRef String parameter;
        ' renaming it or changing the signature would make GetMethod return Nothing for the
        ' logger.
        LoggingService.MethodTimeLogger.Enter(GetType(IncomeStatementTrend).GetMethod(NAME_OF_THIS_METHOD, New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' build out an array of date ranges representing each month

            mDSBalances = New DataSet
            mARDateRanges = DateRangeObject.MonthlyRanges(mPostingStart, mPostingEnd)

            Dim sSQL As String = ""
            ' FYStartMonth is read as an integer into mFYMonth; a False result ends the run before
            ' any balances are loaded.
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & iNull(ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False

            Dim iYear As Integer
            iYear = mPostingEnd.Year
            ' Finds the calendar year in which the fiscal year holding the end date began. With a
            ' fiscal start month of 7 and an end month of 3, 7 > 3, so the year before the end
            ' year is used; with an end month of 9 the end year itself is used.
            If mFYMonth > mPostingEnd.Month Then
                iYear = mPostingEnd.Year - 1
            End If
            ' Year-to-date runs from the first day of that fiscal year up to the posting end, so
            ' it can include months before the posting start that get no month column of their
            ' own.
            Dim dFirst As New DateTime(iYear, mFYMonth, 1, 0, 0, 0)
            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & iNull(ClientID, 1, True) & "," & dNull(dFirst, 1, True) & "," & dNull(mPostingEnd, 1, True)
            ' Year-to-date balances go into the table ytdBalances, which ParseOutData reads by
            ' that name.
            If Not DT.SelectFill(sSQL, "ytdBalances", mDSBalances, erMsg) Then Return False
            For Each drObj As DateRangeObject In mARDateRanges
                ' Each month runs the same procedure with its own bounds, and its table name ends
                ' with the month's position, e.g. Balances2 for the third month, matching the
                ' PeriodIndex values ParseOutData stores.
                sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & iNull(ClientID, 1, True) & "," & dNull(drObj.PostingStart, 1, True) & "," & dNull(drObj.PostingEnd, 1, True)
                If Not DT.SelectFill(sSQL, "Balances" & mARDateRanges.IndexOf(drObj).ToString, mDSBalances, erMsg) Then Return False
            Next
            ' Runs only after every table is loaded, since it reads ytdBalances and each month
            ' table by name.
            If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False

            If Not RunHTMLReport(erMsg) Then Return False

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(IncomeStatementTrend).GetMethod(NAME_OF_THIS_METHOD, New Type() {GetType(String).MakeByRefType}), ex)
            ' Throw keeps the original stack trace, so unexpected errors reach the caller as
            ' exceptions while known failures come back as False.
            Throw
        Finally
            ' The Finally block also runs after each early Return False, so the elapsed time is
            ' logged for failed runs too.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(IncomeStatementTrend).GetMethod(NAME_OF_THIS_METHOD, New Type() {GetType(String).MakeByRefType}), methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function
    ''' <summary>
    ''' Turns the loaded tables into four account trees. Each month table adds one period amount per
    ''' account, the year-to-date table gives each account its YTD total once, and accounts with
    ''' year-to-date activity but no row in any month are added last with only a YTD total. Returns
    ''' False with the exception message if any step throws, leaving the trees partly filled.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
        Try
            mIncome = New CCPrimaryType("Income")
            mExpense = New CCPrimaryType("Expense")
            mReserveIncome = New CCPrimaryType("Reserve Income")
            mReserveExpense = New CCPrimaryType("Reserve Expense")

            ' Every tree gets one cost center with ID 0 named Period. Later code takes the first
            ' cost center, and the net-income lines index the other trees by the income tree's
            ' cost-center positions, so all four trees must keep the same count and order.
            Dim CostCenter As New CostCenter
            CostCenter.CostCenterID = 0
            CostCenter.CostCenterName = "Period"
            mIncome.CostCenters.Add(CostCenter)

            CostCenter = New CostCenter
            CostCenter.CostCenterID = 0
            CostCenter.CostCenterName = "Period"
            mExpense.CostCenters.Add(CostCenter)

            CostCenter = New CostCenter
            CostCenter.CostCenterID = 0
            CostCenter.CostCenterName = "Period"
            mReserveIncome.CostCenters.Add(CostCenter)

            CostCenter = New CostCenter
            CostCenter.CostCenterID = 0
            CostCenter.CostCenterName = "Period"
            mReserveExpense.CostCenters.Add(CostCenter)

            ' Used marks year-to-date rows already taken up by a month row, so a YTD total is not
            ' attached twice and the leftover pass at the end can find untouched rows. Adding the
            ' column requires a table that lacks it, which holds because RunReport builds a new
            ' DataSet on each run.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(System.Int32))

            ' Months are walked in order, so the first month in which an account qualifies is the
            ' one that creates its CCAccount.
            For Each drObj As DateRangeObject In mARDateRanges
                ' Only top-level rows (ParentID 0 or null) become accounts; their child rows are
                ' folded into them just below.
                For Each drQ As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(drObj).ToString).Select("ParentID = 0  OR ParentID IS NULL", "SortOrder, CategoryName, AccountNumber")
                    Dim decAmount As Decimal = decNull(drQ("Balance"), 0, True)
                    Dim decYTDAmount As Decimal = 0
                    Dim intTotTransCount As Integer = iNull(drQ("TransactionCount"), 0, True)
                    ' Adds each direct child's balance and transaction count to its parent: a
                    ' parent balance of 100 with children of 20 and 30 gives 150. Only one level
                    ' is folded, so children of children are not summed.
                    For Each childQ As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(drObj).ToString).Select("ParentID = " & iNull(drQ("AccountID"), 0, True))
                        decAmount = decAmount + decNull(childQ("Balance"), 0, True)
                        intTotTransCount = intTotTransCount + iNull(childQ("TransactionCount"), 0, True)
                    Next

                    ' Finds the account's year-to-date row while it is still unused. The first
                    ' month holding this account takes its YTD balance and count and marks the row
                    ' and its children Used; in later months nothing matches, decYTDAmount stays 0
                    ' and only the month counts are added.
                    For Each ydr As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & iNull(drQ("AccountID"), 0, True))
                        decYTDAmount = decNull(ydr("Balance"), 0, True)
                        ' Counting the year's transactions here lets an account with activity in
                        ' the year but none in this month still pass the check below and be
                        ' created with a zero month amount.
                        intTotTransCount = intTotTransCount + iNull(ydr("TransactionCount"), 0, True)
                        ydr("Used") = 1
                        ' Children are matched by ParentID alone, without testing Used.
                        For Each ychildQ As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(drQ("AccountID"), 0, True))
                            decYTDAmount = decYTDAmount + decNull(ychildQ("Balance"), 0, True)
                            intTotTransCount = intTotTransCount + iNull(ychildQ("TransactionCount"), 0, True)
                            ychildQ("Used") = 1
                        Next
                    Next
                    ' In later months only month counts remain, so an account with no transactions
                    ' that month gets no period entry, and the renderer shows 0 for that month.
                    If intTotTransCount > 0 Then
                        ' Balance sheet accounts are left out, and types matching none of the four
                        ' checks leave PrimType Nothing and are skipped too. Their year-to-date
                        ' rows are already marked Used, so they do not come back in the leftover
                        ' pass.
                        If Not IsBalanceSheetItem(sNull(drQ("AccountType"), 0, True)) Then
                            Dim PrimType As CCPrimaryType = Nothing
                            If IsIncome(sNull(drQ("AccountType"), 0, True)) Then
                                PrimType = mIncome
                            ElseIf IsExpense(sNull(drQ("AccountType"), 0, True)) Then
                                PrimType = mExpense
                            ElseIf IsReserveIncome(sNull(drQ("AccountType"), 0, True)) Then
                                PrimType = mReserveIncome
                            ElseIf IsReserveExpense(sNull(drQ("AccountType"), 0, True)) Then
                                PrimType = mReserveExpense
                            End If

                            If PrimType IsNot Nothing Then
                                'this will add categories and account types to the primary type if not already there.
                                PrimType.GetCategory(drQ)
                                Dim ccCostCenter As CostCenter = Nothing
                                ' The loop reuses the CostCenter variable declared above and stops
                                ' after the first entry, which is the single Period cost center.
                                For Each CostCenter In PrimType.CostCenters
                                    ccCostCenter = CostCenter
                                    Exit For
                                Next

                                If ccCostCenter IsNot Nothing Then
                                    Dim ChildAccount As CCAccount = Nothing
                                    ' Looked up by AccountID so an account seen in an earlier
                                    ' month gains another period entry instead of a second
                                    ' CCAccount.
                                    ChildAccount = ccCostCenter.GetChildAccount(iNull(drQ("AccountID"), 0, True))

                                    If ChildAccount IsNot Nothing Then
                                        Dim newPeriodAmounts As New CCPeriodAmounts
                                        ' Only the month amount is added here; YTDTotal and Total
                                        ' keep the values set when the account was created in its
                                        ' first month.
                                        newPeriodAmounts.PeriodIndex = mARDateRanges.IndexOf(drObj)
                                        newPeriodAmounts.Total = decAmount
                                        ChildAccount.PeriodAmounts.Add(newPeriodAmounts)
                                    Else
                                        ' A first sighting creates the account with this month's
                                        ' amount and the YTD total taken above.
                                        ccCostCenter.ChildAccounts.Add(CreateCCChildAccount(drQ, decAmount, decYTDAmount, bShowAccountNumber, mARDateRanges.IndexOf(drObj)))
                                    End If

                                End If
                            End If
                        End If

                    End If

                Next
            Next

            ' Picks up year-to-date rows never matched by a top-level month row, meaning accounts
            ' with activity earlier in the fiscal year but no row in any month shown. CCAccounts
            ' are created only from month rows, and each such row marks its YTD row Used, so none
            ' of these accounts exists yet and no GetChildAccount check is needed. Rows here are
            ' sorted by CategoryName and AccountNumber only.
            For Each drQ As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND (ParentID = 0 OR ParentID IS NULL)", "CategoryName, AccountNumber")
                Dim decYTDAmount As Decimal = decNull(drQ("Balance"), 0, True)
                Dim intTotTransCount As Integer = iNull(drQ("TransactionCount"), 0, True)

                For Each ychildQ As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(drQ("AccountID"), 0, True))
                    decYTDAmount = decYTDAmount + decNull(ychildQ("Balance"), 0, True)
                    intTotTransCount = intTotTransCount + iNull(ychildQ("TransactionCount"), 0, True)
                Next

                ' The same count test, type filter and classification as the month pass apply,
                ' using the year-to-date counts alone.
                If intTotTransCount > 0 Then
                    If Not IsBalanceSheetItem(sNull(drQ("AccountType"), 0, True)) Then
                        Dim PrimType As CCPrimaryType = Nothing
                        If IsIncome(sNull(drQ("AccountType"), 0, True)) Then
                            PrimType = mIncome
                        ElseIf IsExpense(sNull(drQ("AccountType"), 0, True)) Then
                            PrimType = mExpense
                        ElseIf IsReserveIncome(sNull(drQ("AccountType"), 0, True)) Then
                            PrimType = mReserveIncome
                        ElseIf IsReserveExpense(sNull(drQ("AccountType"), 0, True)) Then
                            PrimType = mReserveExpense
                        End If

                        If PrimType IsNot Nothing Then
                            'this will add categories and account types to the primary type if not already there.
                            PrimType.GetCategory(drQ)
                            Dim ccCostCenter As CostCenter = Nothing
                            For Each CostCenter In PrimType.CostCenters
                                ccCostCenter = CostCenter
                                Exit For
                            Next

                            If ccCostCenter IsNot Nothing Then
                                ' The account gets a YTD total but no period entries, so each
                                ' month column shows 0 for it.
                                ccCostCenter.ChildAccounts.Add(CreateYTDCCChildAccount(drQ, decYTDAmount, bShowAccountNumber))
                            End If
                        End If
                    End If

                End If
            Next

        Catch ex As Exception
            ' Exceptions become a False result carrying the message, and the trees built so far
            ' stay in the fields.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds an account with its first period entry and YTD total. Any exception is passed
    ''' on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As CCAccount
        Dim res As CCAccount
        Try
            res = New CCAccount(bShowAccountNumber)
            'can only set after object Is created, broken out into steps for readability
            res.AccountID = iNull(dr("AccountID"), 0, True)
            res.AccountName = sNull(dr("AccountName"), 0, True)
            res.AccountNumber = sNull(dr("AccountNumber"), 0, True)
            ' CostCenterID 0 matches the single Period cost center made in ParseOutData.
            res.CostCenterID = 0
            ' Total holds only the amount of the month that created the account; later months go
            ' into PeriodAmounts alone.
            res.Total = TotBalance
            res.YTDTotal = YTDTotBalance

            Dim newPeriodAmounts As New CCPeriodAmounts
            newPeriodAmounts.Total = TotBalance
            ' The integer position widens to Decimal at the call, and Convert.ToInt32 turns the
            ' whole number back unchanged.
            newPeriodAmounts.PeriodIndex = System.Convert.ToInt32(PeriodIndex)
            res.PeriodAmounts.Add(newPeriodAmounts)

            Return res
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds an account that carries only a year-to-date total: no period entries are added and
    ''' Total is not set.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As CCAccount
        Dim res As CCAccount
        Try
            res = New CCAccount(bShowAccountNumber)

            'can only set after object Is created, broken out into steps for readability
            res.AccountID = iNull(dr("AccountID"), 0, True)
            res.AccountName = sNull(dr("AccountName"), 0, True)
            res.AccountNumber = sNull(dr("AccountNumber"), 0, True)
            res.CostCenterID = 0
            res.YTDTotal = totBalance

            Return res
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Writes the page into mHTML from the four trees. With mURD set, it fills a DataTable whose
    ''' column order follows the user definition and renders its rows; otherwise it writes the fixed
    ''' layout with a column pair per month and a YTD column. Inner failures return False with
    ''' erMsg, and anything escaping the inner blocks is logged and rethrown.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Const NAME_OF_THIS_METHOD As String = "RunHTMLReport"
        LoggingService.MethodTimeLogger.Enter(GetType(IncomeStatementTrend).GetMethod(NAME_OF_THIS_METHOD, New Type() {GetType(String).MakeByRefType}), "Shared.Report Execution", True)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' All three parts are shown unless the user definition below turns some of them off.
            Dim bPeriod As Boolean = True
            Dim bYTD As Boolean = True
            Dim bAccount As Boolean = True
            If mURD IsNot Nothing Then
                Try
                    ' ParseOutData gives the income tree one cost center, so this is False and the
                    ' table holds just Accounts, PeriodTotal and YTDTotal; with several cost
                    ' centers, a PeriodCC column and a YTDCC column per cost center would sit
                    ' before the matching total.
                    Dim bShowAvgAndTotalInd As Boolean = mIncome.CostCenters.Count > 1
                    Dim dt As New DataTable
                    dt.Columns.Add("Accounts", GetType(System.String))
                    If bShowAvgAndTotalInd Then
                        For Each CC As CostCenter In mIncome.CostCenters
                            dt.Columns.Add("PeriodCC" & CC.CostCenterName, GetType(System.String))
                        Next
                    End If
                    dt.Columns.Add("PeriodTotal", GetType(System.String))
                    If bShowAvgAndTotalInd Then
                        For Each CC As CostCenter In mIncome.CostCenters
                            dt.Columns.Add("YTDCC" & CC.CostCenterName, GetType(System.String))
                        Next
                    End If
                    dt.Columns.Add("YTDTotal", GetType(System.String))
                    Dim arColumns As New ArrayList()


                    mURD.SortColumns()
                    ' From here on, each part is shown only if the definition names it.
                    bPeriod = False
                    bYTD = False
                    bAccount = False
                    ' Each definition column maps to table columns by name: Accounts alone, every
                    ' column starting with period, or every column starting with ytd.
                    For Each ur As UserReportDefinition.URDCol In mURD.URDColumns1
                        Select Case ur.ColumnType
                            Case UserReportDefinition.ColumnTypes.IncomeAccounts
                                arColumns.Add("Accounts")
                                bAccount = True
                            Case UserReportDefinition.ColumnTypes.IncomePeriods
                                bPeriod = True
                                For Each dc As DataColumn In dt.Columns
                                    If dc.ColumnName.Trim.ToLower.StartsWith("period") Then
                                        arColumns.Add(dc.ColumnName)
                                    End If
                                Next
                            Case UserReportDefinition.ColumnTypes.IncomeYTD
                                bYTD = True
                                For Each dc As DataColumn In dt.Columns
                                    If dc.ColumnName.Trim.ToLower.StartsWith("ytd") Then
                                        arColumns.Add(dc.ColumnName)
                                    End If
                                Next
                        End Select
                    Next
                    ' Moves the chosen columns to the front in the chosen order, while unchosen
                    ' ones keep their relative order after them and are still written. With YTD
                    ' chosen before Accounts, the columns become YTDTotal, Accounts, PeriodTotal.
                    For ix As Integer = 0 To arColumns.Count - 1
                        dt.Columns.Item(dt.Columns.IndexOf(arColumns(ix))).SetOrdinal(ix)
                    Next

                    Dim HTML As New Text.StringBuilder
                    HTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    HTML.Append("<head><title>")
                    HTML.Append(ReportTitle)
                    HTML.Append("</title>")
                    HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                    HTML.Append("</script></head><body>")
                    'lead into the <table> with the common header
                    HTML.Append(Functions.BuildStyleSection(mURD, True, 0))
                    HTML.Append("<table width = ""100%"" border = ""0"">")
                    HTML.Append(vbNewLine)
                    HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                    'It should be:
                    '   Normal: 2 + (2 * # of datefilters),  Each date filter is the dates along with a blank columns.
                    '   I/S   : (*2 * (# with costCenters)) + 2 + 2 - 2 for the cost center and 2 for the total + 2 for avg and total
                    '               (*2 for average and total)
                    Dim iTotalNumCols As Integer = 2 + IIf(mIncome.CostCenters.Count > 1, mIncome.CostCenters.Count * 2, 0) + 2
                    Dim col1Width As String = """25%"""
                    Dim stdColWidth As String = """8%"""
                    'write the header section to html
                    HTML.Append("<thead>")
                    HTML.Append("<tr><td class=""header"" colspan=""" + iTotalNumCols.ToString + """>")
                    HTML.Append(ClientName)
                    HTML.Append("</th></tr>")
                    HTML.Append("<tr><td class=""header""  colspan=""" + iTotalNumCols.ToString + """>")
                    HTML.Append(ReportTitle)
                    HTML.Append("</th></tr>")
                    HTML.Append("<tr><td class=""header""  colspan=""" + iTotalNumCols.ToString + """>")
                    HTML.Append(mPostingStart.ToShortDateString)
                    HTML.Append(" - ")
                    HTML.Append(mPostingEnd.ToShortDateString)
                    HTML.Append("</td></tr>")

                    HTML.Append("<tr><td></td>")
                    HTML.Append("</thead>")

                    ' The first row of dt carries the date and Year To Date captions over the
                    ' period and YTD columns.
                    Dim HeaderRow As DataRow = dt.NewRow()
                    dt.Rows.Add(HeaderRow)
                    Dim firstperiod As Boolean = False
                    If bPeriod Then
                        For Each dc As DataColumn In dt.Columns
                            If dc.ColumnName.Trim.ToLower.StartsWith("period") Then
                                If Not firstperiod Then
                                    ' The first period column gets a cell spanning every period
                                    ' column: 1 with a single cost center, otherwise the
                                    ' cost-center count plus one for the total, so 3 cost centers
                                    ' give 4. The remaining period columns get the -|- marker so
                                    ' the render loop writes nothing for them.
                                    HeaderRow.Item(dc.ColumnName) = "<td align=""center"" colspan=""" & CStr(IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1)) & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>"
                                    firstperiod = True
                                Else
                                    HeaderRow.Item(dc.ColumnName) = "-|-"
                                End If
                            End If
                        Next
                    End If
                    ' The flag is reset so the YTD columns get their own spanning caption under
                    ' the same rule.
                    firstperiod = False
                    If bYTD Then
                        For Each dc As DataColumn In dt.Columns
                            If dc.ColumnName.Trim.ToLower.StartsWith("ytd") Then
                                If Not firstperiod Then
                                    HeaderRow.Item(dc.ColumnName) = "<td align=""center"" colspan=""" & CStr(IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1)) & """ ><p class=""BorderAround"">Year To Date</p></td>"
                                    firstperiod = True
                                Else
                                    HeaderRow.Item(dc.ColumnName) = "-|-"
                                End If
                            End If
                        Next
                    End If
                    ' Income comes before expense, and the operating net line follows them; a
                    ' False from either section ends the render with erMsg.
                    If Not AddPrimaryObjSection(mIncome, HTML, col1Width, stdColWidth, iTotalNumCols, dt, arColumns, bAccount, bPeriod, bYTD, erMsg) Then
                        Return False
                    End If
                    If Not AddPrimaryObjSection(mExpense, HTML, col1Width, stdColWidth, iTotalNumCols, dt, arColumns, bAccount, bPeriod, bYTD, erMsg) Then
                        Return False
                    End If
                    'net operating income line.
                    AddNetIncomeLine(HTML, mIncome, mExpense, "Operating Net Income", dt)

                    ' Spacer row: only the first column holds a non-breaking space, and the empty
                    ' columns render as empty cells.
                    HeaderRow = dt.NewRow()
                    dt.Rows.Add(HeaderRow)
                    HeaderRow.Item(0) = "<td>&nbsp;</td>"
                    ' Reserve sections and their net line appear only when either reserve tree has
                    ' items; the total net line after them is always added.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        If Not AddPrimaryObjSection(mReserveIncome, HTML, col1Width, stdColWidth, iTotalNumCols, dt, arColumns, bAccount, bPeriod, bYTD, erMsg) Then
                            Return False
                        End If
                        If Not AddPrimaryObjSection(mReserveExpense, HTML, col1Width, stdColWidth, iTotalNumCols, dt, arColumns, bAccount, bPeriod, bYTD, erMsg) Then
                            Return False
                        End If

                        AddNetIncomeLine(HTML, mReserveIncome, mReserveExpense, "Reserve Net Income", dt)
                    End If

                    HeaderRow = dt.NewRow()
                    dt.Rows.Add(HeaderRow)
                    HeaderRow.Item(0) = "<td>&nbsp;</td>"
                    AddTotalNetIncomeLine(HTML, mIncome, mExpense, mReserveIncome, mReserveExpense, dt)


                    ' Every row of dt becomes one table row, with its columns written in their
                    ' current ordinal order.
                    For Each dr As DataRow In dt.Rows
                        HTML.Append("<tr>")
                        HTML.Append(vbNewLine)
                        For Each dc As DataColumn In dt.Columns
                            Dim tdvalue As String = sNull(dr.Item(dc.ColumnName), 0, True)
                            ' An empty value becomes an empty cell and the -|- marker becomes
                            ' nothing, because a spanning cell already covers that column. Any
                            ' other value is written as it is, since values placed in dt carry
                            ' their own td markup.
                            If tdvalue = "" And Not tdvalue = "-|-" Then
                                tdvalue = "<td></td>"
                            ElseIf tdvalue = "-|-" Then
                                tdvalue = ""
                            End If
                            HTML.Append(tdvalue)
                            ' A spacer cell follows the Accounts column and each total column,
                            ' separating the groups.
                            If dc.ColumnName.Trim.ToLower.StartsWith("accounts") Or dc.ColumnName.Trim.ToLower = "periodtotal" Or dc.ColumnName.Trim.ToLower = "ytdtotal" Then
                                If dt.Columns.IndexOf(dc) <= dt.Columns.Count - 1 Then
                                    HTML.Append("<td>&nbsp</td>")
                                End If
                            End If
                        Next
                        HTML.Append("</tr>")
                        HTML.Append(vbNewLine)
                    Next
                    'close everything
                    HTML.Append("</td></tr></table>")
                    HTML.Append("</td></tr></table>")
                    HTML.Append(vbNewLine)
                    HTML.Append("</body></html>")
                    ' mHTML is set only when the whole page is built; a failure above leaves it
                    ' unchanged.
                    mHTML = HTML.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
            ' Fixed layout, used when no user report definition was supplied.
            Try
                Dim HTML As New Text.StringBuilder
                HTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                HTML.Append("<head><title>")
                HTML.Append(ReportTitle)
                HTML.Append("</title>")
                HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                HTML.Append("</script></head><body>")
                'lead into the <table> with the common header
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
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("mso-number-format:\@;")
                HTML.Append(vbNewLine)
                HTML.Append("}")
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
                HTML.Append("@media print {")
                HTML.Append("thead {display: table-header-group;}")
                HTML.Append("}")
                HTML.Append(vbNewLine)
                'set default to fontsize 10, adds new item for fontsize 11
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
                HTML.Append("</style>")
                HTML.Append(vbNewLine)
                HTML.Append("<table width = ""100%"" border = ""0"">")
                HTML.Append(vbNewLine)
                HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                'account	    month amount/ytd	    month amount/ytd	    month amount/ytd	    ytd amount	
                Dim iTotalNumCols As Integer = (2 * mARDateRanges.Count) + 2
                Dim col1Width As String = """20%"""
                ' The 80 percent left beside the label column is split evenly over the months;
                ' with three months the width is 80 / 3 written in full, about 26.67, followed by
                ' %.
                Dim stdColWidth As String = """" + CStr(80 / mARDateRanges.Count) + "%" + """"
                'write the header section to html
                HTML.Append("<thead>")
                HTML.Append("<tr><td class=""header"" colspan=""" + iTotalNumCols.ToString + """>")
                HTML.Append(ClientName)
                HTML.Append("</th></tr>")
                HTML.Append("<tr><td class=""header""  colspan=""" + iTotalNumCols.ToString + """>")
                HTML.Append(ReportTitle)
                HTML.Append("</th></tr>")
                HTML.Append("<tr><td class=""header""  colspan=""" + iTotalNumCols.ToString + """>")
                HTML.Append(mPostingStart.ToShortDateString)
                HTML.Append(" - ")
                HTML.Append(mPostingEnd.ToShortDateString)
                HTML.Append("</td></tr>")

                ' The header cells follow the column plan: an empty label cell, then for each
                ' month its DateRangeString and a blank spacer, then the YTD caption.
                HTML.Append("<tr><td></td>")
                For Each drObj As DateRangeObject In mARDateRanges
                    HTML.Append("<td align=""center""><p class=""BorderAround"">")
                    HTML.Append(drObj.DateRangeString)
                    HTML.Append("</p></td>")
                    HTML.Append("<td></td>")
                Next
                HTML.Append("<td align=""center""><p class=""BorderAround"">YTD</p></td>")
                HTML.Append("</tr>")
                HTML.Append("</thead>")

                ' The section helpers append to the same builder; with no definition, the
                ' DataTable and column list are passed as Nothing.
                If Not AddPrimaryObjSection(mIncome, HTML, col1Width, stdColWidth, iTotalNumCols, Nothing, Nothing, bAccount, bPeriod, bYTD, erMsg) Then
                    Return False
                End If
                If Not AddPrimaryObjSection(mExpense, HTML, col1Width, stdColWidth, iTotalNumCols, Nothing, Nothing, bAccount, bPeriod, bYTD, erMsg) Then
                    Return False
                End If
                'net operating income line.
                AddNetIncomeLine(HTML, mIncome, mExpense, "Operating Net Income", Nothing)

                If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    If Not AddPrimaryObjSection(mReserveIncome, HTML, col1Width, stdColWidth, iTotalNumCols, Nothing, Nothing, bAccount, bPeriod, bYTD, erMsg) Then
                        Return False
                    End If
                    If Not AddPrimaryObjSection(mReserveExpense, HTML, col1Width, stdColWidth, iTotalNumCols, Nothing, Nothing, bAccount, bPeriod, bYTD, erMsg) Then
                        Return False
                    End If

                    AddNetIncomeLine(HTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                End If
                ' The overall net line is written even when no reserve sections were shown, and it
                ' sums all four trees.
                HTML.Append("<tr><td>&nbsp;</td></tr>")
                AddTotalNetIncomeLine(HTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)

                'close everything
                HTML.Append("</td></tr></table>")
                HTML.Append("</td></tr></table>")
                HTML.Append(vbNewLine)
                HTML.Append("</body></html>")
                mHTML = HTML.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(IncomeStatementTrend).GetMethod(NAME_OF_THIS_METHOD, New Type() {GetType(String).MakeByRefType}), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(IncomeStatementTrend).GetMethod(NAME_OF_THIS_METHOD, New Type() {GetType(String).MakeByRefType}), methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Writes one primary type as a block of rows: a heading row with column captions, then for
    ''' each category a caption row, one row per account type with month amounts and a YTD total,
    ''' and a category total row, then a total row for the whole type. Works only in the fixed
    ''' layout; with mURD set it returns True at once without writing.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As CCPrimaryType, ByRef HTML As System.Text.StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean

        If mURD Is Nothing Then
            Try
                ' More than one cost center adds per-cost-center cells and the Total captions;
                ' with the single Period cost center those extra cells are left out.
                Dim bShowAvgAndTotalInd As Boolean = PrimObj.CostCenters.Count > 1
                Dim bRevenue As Boolean = False
                ' Income and Reserve Income match, so their amounts are multiplied by -1 before
                ' display, while Expense and Reserve Expense are shown as stored. A stored -250 in
                ' an income account is shown as 250.
                If PrimObj.Name.Trim.ToLower.Contains("income") Then
                    bRevenue = True
                End If
                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" width=")
                HTML.Append(col1Width)
                HTML.Append("><b>")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b></td>")
                'show column headers
                If bShowAvgAndTotalInd Then
                    For Each cc As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=")
                        HTML.Append(standardColWid)
                        HTML.Append(">")
                        HTML.Append(cc.CostCenterName)
                        HTML.Append("</th>")
                    Next
                End If
                ''Need to add empty space over date columns.
                For Each dr As DateRangeObject In mARDateRanges
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append("></th>")
                    HTML.Append("<th align=""right"" width=""4px""></th>")
                Next

                HTML.Append("<th width=")
                HTML.Append(standardColWid)
                HTML.Append(">")
                HTML.Append(IIf(bShowAvgAndTotalInd, "Total", ""))
                HTML.Append("</th>")
                HTML.Append("<th width = ""2""></th>")
                If bShowAvgAndTotalInd Then
                    For Each cc As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=")
                        HTML.Append(standardColWid)
                        HTML.Append(">")
                        HTML.Append(cc.CostCenterName)
                        HTML.Append("</th>")
                    Next

                End If
                HTML.Append("<th align=""right"" width=")
                HTML.Append(standardColWid)
                HTML.Append(">")
                HTML.Append(IIf(bShowAvgAndTotalInd, "Total", ""))
                HTML.Append("</th>")
                HTML.Append("</tr>")
                Dim decTotTotalAmount As Decimal = 0
                For Each ccCategory As CCCategory In PrimObj.Categories
                    decTotTotalAmount = 0
                    HTML.Append("<tr><td colspan=""" + totColumnCount.ToString + """><u>")
                    HTML.Append(System.Net.WebUtility.HtmlEncode(ccCategory.CategoryName))
                    HTML.Append("</u></td></tr>")
                    ' Account types are sorted in place before output, so the rows follow
                    ' CCAccountType's own ordering.
                    ccCategory.AccountTypes.Sort()
                    For Each ccAccountType As CCAccountType In ccCategory.AccountTypes
                        HTML.Append("<tr>")
                        HTML.Append("<td>")
                        HTML.Append(System.Net.WebUtility.HtmlEncode(ccAccountType.ToString))
                        HTML.Append("</td>")
                        'First get each total into the row 
                        'need to do this because cost centers need to be looped through and then for each cost center you need to be in each td if it has a total
                        decTotTotalAmount = 0
                        ' For each cost center and month, the amount comes from the account whose
                        ' AccountID matches the account type, reading the period entry at that
                        ' month's position; no matching account or no entry leaves 0. An income
                        ' account with -100 for the first month and no entry for the second is
                        ' shown as 100 and 0.
                        For Each CostCenter As CostCenter In PrimObj.CostCenters
                            For Each rngObj As DateRangeObject In mARDateRanges
                                Dim amount As Decimal = 0
                                For Each CCChildAccount As CCAccount In CostCenter.ChildAccounts
                                    If CCChildAccount.AccountID = ccAccountType.AccountID Then
                                        Dim periodamount As CCPeriodAmounts = CCChildAccount.GetPeriodAmount(mARDateRanges.IndexOf(rngObj))
                                        If periodamount Is Nothing Then
                                            Exit For
                                        Else
                                            amount += periodamount.Total
                                            Exit For
                                        End If
                                    End If
                                Next

                                HTML.Append("</td>")
                                HTML.Append("<td align=""right"">")
                                HTML.Append(FormatCurrency(IIf(bRevenue, amount * -1, amount), 2))
                                HTML.Append("</td>")
                                HTML.Append("<td>&nbsp</td>")
                            Next
                        Next
                        decTotTotalAmount = 0
                        ' Each cost center's YTD total for this account is summed; per-cost-center
                        ' cells are written only when there are several, and the last cell holds
                        ' the sum.
                        For Each CostCenter As CostCenter In PrimObj.CostCenters
                            If bShowAvgAndTotalInd Then
                                HTML.Append("<td align=""right"">")
                            End If

                            For Each CCChildAccount As CCAccount In CostCenter.ChildAccounts
                                If CCChildAccount.AccountID = ccAccountType.AccountID Then
                                    If bShowAvgAndTotalInd Then
                                        HTML.Append(FormatCurrency(IIf(bRevenue, CCChildAccount.YTDTotal * -1, CCChildAccount.YTDTotal), 2))
                                    End If
                                    ' Exit For takes only the first account with a matching
                                    ' AccountID in each cost center.
                                    decTotTotalAmount += CCChildAccount.YTDTotal
                                    Exit For
                                End If
                            Next


                            HTML.Append("</td>")
                        Next
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(IIf(bRevenue, decTotTotalAmount * -1, decTotTotalAmount), 2))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                    Next

                    ' Category total row: one cell per cost center and month, then the YTD cells.
                    HTML.Append("<tr>")
                    HTML.Append("<td width=")
                    HTML.Append(col1Width)
                    HTML.Append("><u>Total ")
                    HTML.Append(System.Net.WebUtility.HtmlEncode(ccCategory.CategoryName))
                    HTML.Append("</u></td>")
                    decTotTotalAmount = 0
                    For Each CostCenter As CostCenter In PrimObj.CostCenters
                        For Each rngObj As DateRangeObject In mARDateRanges
                            ' The running total is reset for each month, so each cell holds only
                            ' that month's category total from GetPeriodCostCenterTotal, or 0 when
                            ' it returns Nothing.
                            decTotTotalAmount = 0
                            Dim decTotAmount As Decimal
                            decTotAmount = 0

                            'get Totals to date.
                            'We need to add the object for the daterangeobject - Index of the datarangeobject
                            Dim pTotal As CCTotal = ccCategory.GetPeriodCostCenterTotal(CostCenter, mARDateRanges.IndexOf(rngObj))
                            If pTotal IsNot Nothing Then
                                decTotAmount = pTotal.Total
                                decTotTotalAmount += decTotAmount
                            End If
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(FormatCurrency(IIf(bRevenue, decTotTotalAmount * -1, decTotTotalAmount), 2))
                            HTML.Append("</td>")
                            HTML.Append("<td></td>")
                        Next
                    Next

                    ' YTD category totals come from GetYTDCostCenterTotal for each cost center; a
                    ' Nothing result adds nothing and, with several cost centers, writes a blank
                    ' cell.
                    decTotTotalAmount = 0
                    For Each CostCenter As CostCenter In PrimObj.CostCenters
                        If bShowAvgAndTotalInd Then
                            HTML.Append("<td class=""total"" align=""right"">")
                        End If
                        Dim decTotAmount As Decimal
                        decTotAmount = 0
                        'get Totals to date.
                        Dim yTotal As CCTotal = ccCategory.GetYTDCostCenterTotal(CostCenter)
                        If yTotal IsNot Nothing Then
                            decTotAmount = yTotal.Total
                            If bShowAvgAndTotalInd Then
                                HTML.Append(FormatCurrency(IIf(bRevenue, decTotAmount * -1, decTotAmount), 2))
                            End If
                            decTotTotalAmount += decTotAmount
                        Else
                            If bShowAvgAndTotalInd Then
                                HTML.Append("&nbsp;")
                            End If
                        End If

                        If bShowAvgAndTotalInd Then
                            HTML.Append("</td>")
                        End If
                    Next
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(IIf(bRevenue, decTotTotalAmount * -1, decTotTotalAmount), 2))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                Next

                ' Type total row: each month cell sums the period entries of every account in the
                ' cost center at that month's position, so accounts without an entry add nothing.
                HTML.Append("<tr>")
                HTML.Append("<td style=""font-style:italic;"">Total ")
                HTML.Append(PrimObj.Name)
                HTML.Append("</td>")
                decTotTotalAmount = 0
                For Each CostCenter As CostCenter In PrimObj.CostCenters
                    For Each rngObj As DateRangeObject In mARDateRanges
                        decTotTotalAmount = 0
                        Dim decTotAmount As Decimal
                        decTotAmount = 0
                        If CostCenter.ChildAccounts.Count > 0 Then
                            decTotAmount = 0
                            For Each cAccount As CCAccount In CostCenter.ChildAccounts
                                Dim pAmount As CCPeriodAmounts = cAccount.GetPeriodAmount(mARDateRanges.IndexOf(rngObj))
                                If pAmount IsNot Nothing Then
                                    decTotAmount += pAmount.Total
                                End If
                            Next
                            decTotTotalAmount += decTotAmount
                        End If
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(IIf(bRevenue, decTotTotalAmount * -1, decTotTotalAmount), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td></td>")
                    Next
                Next
                decTotTotalAmount = 0
                ' The YTD cell sums YTDCostCenterTotal over the cost centers that have accounts;
                ' with no accounts it stays 0.
                For Each CostCenter As CostCenter In PrimObj.CostCenters
                    If bShowAvgAndTotalInd Then
                        HTML.Append("<td align=""right"">")
                    End If
                    If CostCenter.ChildAccounts.Count > 0 Then
                        If bShowAvgAndTotalInd Then
                            HTML.Append(FormatCurrency(IIf(bRevenue, CostCenter.YTDCostCenterTotal * -1, CostCenter.YTDCostCenterTotal), 2))
                        End If
                        decTotTotalAmount += CostCenter.YTDCostCenterTotal
                    End If
                Next
                HTML.Append("</td>")
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(IIf(bRevenue, decTotTotalAmount * -1, decTotTotalAmount), 2))
                HTML.Append("</td>")
                HTML.Append("</tr>")
                HTML.Append("<tr><td>&nbsp;</td></tr>")
                HTML.Append("<tr><td>&nbsp;</td></tr>")

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes one net line from an income tree and an expense tree. For each month, the two cost
    ''' centers' period totals are added and the sum is shown negated, and the YTD totals are
    ''' handled the same way. Cost centers are paired by position, so both trees need the same
    ''' count, which ParseOutData provides; nothing is written when mURD is set.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As System.Text.StringBuilder, ByVal PrimObjIncome As CCPrimaryType, ByVal PrimObjExpense As CCPrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)
        If mURD Is Nothing Then
            Dim decTotNetIncome As Decimal = 0

            Dim bShowAvgAndTotalInd As Boolean = PrimObjIncome.CostCenters.Count > 1

            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")

            For iY As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim IccCostCenter As CostCenter = CType(PrimObjIncome.CostCenters.Item(iY), CostCenter)
                Dim EccCostCenter As CostCenter = CType(PrimObjExpense.CostCenters.Item(iY), CostCenter)
                For Each rngObj As DateRangeObject In mARDateRanges
                    decTotNetIncome = 0
                    ' An income period total of -5000 and an expense period total of 3000 sum to
                    ' -2000, which is shown as 2000 in currency form after the sign flip.
                    Dim decTotAmount As Decimal = IccCostCenter.PeriodCostCenterTotal(mARDateRanges.IndexOf(rngObj)) + EccCostCenter.PeriodCostCenterTotal(mARDateRanges.IndexOf(rngObj))
                    decTotNetIncome += decTotAmount
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(decTotNetIncome * -1, 2))
                    HTML.Append("</td>")
                    HTML.Append("<td>&nbsp;</td>")
                Next
            Next

            decTotNetIncome = 0

            ' YTD net: each pair's YTD totals are added into decTotNetIncome; cells for each pair
            ' appear only with several cost centers, and the final cell shows the negated sum.
            For iY As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim IccCostCenter As CostCenter = CType(PrimObjIncome.CostCenters.Item(iY), CostCenter)
                Dim EccCostCenter As CostCenter = CType(PrimObjExpense.CostCenters.Item(iY), CostCenter)
                Dim decTotAmount As Decimal = IccCostCenter.YTDCostCenterTotal + EccCostCenter.YTDCostCenterTotal
                decTotNetIncome += decTotAmount
                If bShowAvgAndTotalInd Then
                    HTML.Append("<td class=""total"" align=""right"">")
                End If
                If bShowAvgAndTotalInd Then
                    HTML.Append(FormatCurrency(decTotAmount * -1, 2))
                End If
                If bShowAvgAndTotalInd Then
                    HTML.Append("</td>")
                End If
            Next

            HTML.Append("<td class=""total"" align=""right"">")
            HTML.Append(FormatCurrency(decTotNetIncome * -1, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If
    End Sub

    ''' <summary>
    ''' Writes the bottom net line across all four trees under the caller's net income label, with
    ''' the same add-then-negate rule per month and for YTD as AddNetIncomeLine. All four trees are
    ''' indexed by the income tree's cost-center positions, and nothing is written when mURD is set.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As System.Text.StringBuilder, ByVal PrimObjIncome As CCPrimaryType, ByVal PrimObjExpense As CCPrimaryType, ByVal PrimObjResIncome As CCPrimaryType, ByVal PrimObjResExpense As CCPrimaryType, ByRef dt As DataTable)
        If mURD Is Nothing Then
            Dim decTotNetIncome As Decimal = 0

            Dim bShowAvgAndTotalInd As Boolean = PrimObjIncome.CostCenters.Count > 1

            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(mNetIncomeLabel)
            HTML.Append("</td>")

            For iY As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim IccCostCenter As CostCenter = CType(PrimObjIncome.CostCenters.Item(iY), CostCenter)
                Dim EccCostCenter As CostCenter = CType(PrimObjExpense.CostCenters.Item(iY), CostCenter)
                Dim RIccCostCenter As CostCenter = CType(PrimObjResIncome.CostCenters.Item(iY), CostCenter)
                Dim REccCostCenter As CostCenter = CType(PrimObjResExpense.CostCenters.Item(iY), CostCenter)
                For Each rngObj As DateRangeObject In mARDateRanges
                    decTotNetIncome = 0
                    Dim decTotAmount As Decimal = IccCostCenter.PeriodCostCenterTotal(mARDateRanges.IndexOf(rngObj)) + EccCostCenter.PeriodCostCenterTotal(mARDateRanges.IndexOf(rngObj)) + _
                        RIccCostCenter.PeriodCostCenterTotal(mARDateRanges.IndexOf(rngObj)) + REccCostCenter.PeriodCostCenterTotal(mARDateRanges.IndexOf(rngObj))
                    decTotNetIncome += decTotAmount

                    ' With several cost centers an extra cell comes before each month's cell, and
                    ' both show the same value, since decTotNetIncome is reset for every month.
                    If bShowAvgAndTotalInd Then
                        HTML.Append("<td class=""total"" align=""right"">")
                    End If
                    If bShowAvgAndTotalInd Then
                        HTML.Append(FormatCurrency(decTotAmount * -1, 2))
                    End If
                    If bShowAvgAndTotalInd Then
                        HTML.Append("</td>")
                    End If

                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(decTotNetIncome * -1, 2))
                    HTML.Append("</td>")
                    HTML.Append("<td>&nbsp;</td>")
                Next
            Next

            decTotNetIncome = 0

            For iY As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim IccCostCenter As CostCenter = CType(PrimObjIncome.CostCenters.Item(iY), CostCenter)
                Dim EccCostCenter As CostCenter = CType(PrimObjExpense.CostCenters.Item(iY), CostCenter)
                Dim RIccCostCenter As CostCenter = CType(PrimObjResIncome.CostCenters.Item(iY), CostCenter)
                Dim REccCostCenter As CostCenter = CType(PrimObjResExpense.CostCenters.Item(iY), CostCenter)
                ' Adds the four YTD totals at this cost-center position; with one cost center only
                ' the final total cell is written.
                Dim decTotAmount As Decimal = IccCostCenter.YTDCostCenterTotal + EccCostCenter.YTDCostCenterTotal + RIccCostCenter.YTDCostCenterTotal + REccCostCenter.YTDCostCenterTotal
                decTotNetIncome += decTotAmount
                If bShowAvgAndTotalInd Then
                    HTML.Append("<td class=""total"" align=""right"">")
                End If
                If bShowAvgAndTotalInd Then
                    HTML.Append(FormatCurrency(decTotAmount * -1, 2))
                End If
                If bShowAvgAndTotalInd Then
                    HTML.Append("</td>")
                End If
            Next

            HTML.Append("<td class=""total"" align=""right"">")
            HTML.Append(FormatCurrency(decTotNetIncome * -1, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If
    End Sub
End Class
