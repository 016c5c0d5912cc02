' Builds a monthly income statement as one HTML document, with one section for each cost center
' returned by LoadCostCenters and a final section for cost center 0, named NONE. For each cost
' center, RunReport loads a fiscal-year-to-date balance table and one balance table per month.
' ParseOutData then folds those rows into four CCPrimaryType trees: income, expense, reserve
' income and reserve expense. RunHTMLReport appends that section's markup to mHTML. ParseOutData
' must run before RunHTMLReport for each section, because both work through the shared fields
' mDSBalances, mARDateRanges and the four primary-type fields.
Imports System.Text
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports System.Web.UI.WebControls
Imports System.Web
Imports LoggingService
Imports System.Reflection

''' <summary>
''' One instance renders a whole document. After RunReport returns, the per-section fields below
''' hold only the data of the last section it rendered, the NONE cost center.
''' </summary>
Public Class IncomeStatementTrendbyCC
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Replaced several times in a run. It first holds the CCS table of cost centers. Then, for
    ''' each cost center in turn, it holds a fresh DataSet with ytdBalances and the tables Balances0
    ''' through BalancesN-1, where N is the number of date ranges.
    ''' </summary>
    Private mDSBalances As DataSet
    '-- Declare the different primary types
    Private mIncome As CCPrimaryType
    Private mExpense As CCPrimaryType
    Private mReserveIncome As CCPrimaryType
    Private mReserveExpense As CCPrimaryType
    ''' <summary>
    ''' Must be a month number from 1 to 12, because RunReport passes it as the month to a Date
    ''' constructor, which throws for anything else. RunReport replaces the default with the
    ''' client's value before any date math uses it.
    ''' </summary>
    Private mFYMonth As Integer = 1 'Defaulted to Calendar Year.
    ''' <summary>
    ''' Title of the section being rendered: the report title, a dash and the cost center name. Only
    ''' the standard layout prints it; the user-defined layout prints ReportTitle.
    ''' </summary>
    Private mCurrentReportName As String = ""
    Private mPostingStart As Date
    Private mPostingEnd As Date
    ''' <summary>
    ''' Handed to every CCAccount this class creates.
    ''' </summary>
    Private mbShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Label of the final grand-total row written by AddTotalNetIncomeLine. The operating and
    ''' reserve net lines use fixed labels instead.
    ''' </summary>
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' When set, RunHTMLReport takes the user-defined branch, and the section helpers write
    ''' nothing. When Nothing, the fixed month-by-month layout is used.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Each range's position in this list does three jobs: it names that range's Balances table, it
    ''' becomes the PeriodIndex stored on account amounts, and it fixes where that range's columns
    ''' appear in the output.
    ''' </summary>
    Private mARDateRanges As ArrayList       'list of starting dates, one for each report section

    ''' <summary>
    ''' Standard-layout constructor. mURD stays Nothing, so RunHTMLReport writes the fixed
    ''' month-by-month columns.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As Date, ByVal dPostingEnd As Date, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementTrendByCC)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName

        ' Start is set to 00:00:00 and end to 23:59:59 so the whole end day counts.
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
    End Sub

    ''' <summary>
    ''' Same setup as the first constructor, plus the definition that switches RunHTMLReport to its
    ''' user-defined branch. Passing Nothing for URD behaves exactly like the first constructor.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As Date, ByVal dPostingEnd As Date, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal URD As UserReportDefinition)
        '@This is used to support User Defined Reports
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementTrendByCC)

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
    ''' Fixed key for this report type, independent of the title passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "IncomeStatementTrendByCC"
        End Get
    End Property

    ''' <summary>
    ''' Returns False when a query helper or a later step reports failure; erMsg is passed down by
    ''' reference for that message, and mHTML is left partly built. Unexpected exceptions are logged
    ''' and rethrown. The Finally block logs the elapsed time on every exit, including the early
    ''' Return False paths.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The stopwatch started below supplies the milliseconds that the Finally block logs under
        ' the same category name.
        Dim mt As MethodTimeLogger = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(),
                                                            "Shared.Report Execution",
                                                            True)

        Dim sw = Stopwatch.StartNew()

        Try

            ' Fresh DataSet for this run. The CCS table it receives is copied into the ID and name
            ' lists below before the per-cost-center loop replaces the DataSet.
            mDSBalances = New DataSet
            Dim sSql As String = ""
            '****************************************************
            'NOTE: Fiscal Year Start Month = 1 for Calendar Year.
            '****************************************************       
            mARDateRanges = DateRangeObject.MonthlyRanges(mPostingStart, mPostingEnd)

            '****************************************************
            'Gathering Originating Cost Centers.
            '****************************************************
            sSql = "EXEC [LoadCostCenters] " & xNullFunctions.iNull(ClientID, 1, True)
            ' A False result stops the report before any HTML is written.
            If Not Globals.DT.SelectFill(sSql, "CCS", mDSBalances, erMsg) Then Return False
            '****************************************************
            sSql = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            ' Overwrites the calendar-year default with the client's fiscal start month. The FY
            ' start date below depends on this value.
            If Not Globals.DT.SelectScalarInteger(sSql, mFYMonth, erMsg) Then Return False
            '****************************************************
            'Set Posting Period Fiscal Year Start Date.
            '****************************************************
            Dim iInitialFY As Integer = mPostingEnd.Year
            'This conditional covers the instance when the Posting range (MMYY) covers two Fiscal Years (Non-calendar fiscal years).
            If mFYMonth > mPostingEnd.Month Then
                ' Example: a fiscal start month of 7 with a posting end in March of year Y gives 7
                ' > 3, so the fiscal year began in July of Y-1. A posting end in August gives 7 >
                ' 8 false, so the fiscal year began in July of Y.
                iInitialFY = mPostingEnd.Year - 1
            End If
            ' First day of the fiscal year that contains the posting end date. The ytdBalances
            ' query runs from here to mPostingEnd, so YTD figures cover the fiscal year to date,
            ' not only the selected months.
            Dim dFYPostingStart As New Date(iInitialFY, mFYMonth, 1, 0, 0, 0)
            '****************************************************
            Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            ' The document head and shared CSS are written into mHTML once. Each cost center
            ' section is then appended to it, and the closing body and html tags are added after
            ' the loop.
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            '**************************************************************************************
            sb.Append("<head><title>")
            sb.Append(ReportTitle)
            sb.Append("</title>")
            '***************************
            '** The styles for the reports
            '***************************
            sb.Append("<script language=""javascript"" type=""text/javascript""> ")
            '************************
            ''**************************************************************
            sb.Append("</script></head><body>")
            '*******************************
            '*******************************
            sb.Append("<style type=""text/css"">")
            sb.Append(vbNewLine)
            sb.Append("table.headerStyle {")
            sb.Append(vbNewLine)
            sb.Append("background-color: white;")
            sb.Append(vbNewLine)
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("table.headerStyle th {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("table.headerStyle td {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("table.bodyStyle {")
            sb.Append(vbNewLine)
            sb.Append("background-color: white;")
            sb.Append(vbNewLine)
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("table.bodyStyle th {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbNewLine)
            sb.Append("border-bottom-width:2px;")
            sb.Append(vbNewLine)
            sb.Append("border-top-width:0px;")
            sb.Append(vbNewLine)
            sb.Append("border-right-width:0px;")
            sb.Append(vbNewLine)
            sb.Append("border-left-width:0px;}")
            sb.Append(vbNewLine)
            sb.Append("table.bodyStyle td.header {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("table.bodyStyle td {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' The text number format tells spreadsheet programs that honour mso-number-format to
            ' keep the formatted currency strings as written, not re-parse them.
            sb.Append("mso-number-format:\@;")
            sb.Append(vbNewLine)
            sb.Append("}")
            sb.Append("table.bodyStyle td.total {")
            sb.Append(vbNewLine)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbNewLine)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbNewLine)
            sb.Append("border-top-width:1px;")
            sb.Append(vbNewLine)
            sb.Append("border-right-width:0px;")
            sb.Append(vbNewLine)
            sb.Append("border-left-width:0px;}")
            ' In print, thead as a table-header-group repeats each section's heading rows at the
            ' top of every printed page.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("p.BorderAround {")
            sb.Append("font-family:Arial;font-size:8pt;text-align:center;")
            sb.Append("border-style:groove;")
            sb.Append(vbNewLine)
            sb.Append("border-bottom-width:2px;")
            sb.Append(vbNewLine)
            sb.Append("border-top-width:1px;")
            sb.Append(vbNewLine)
            sb.Append("border-right-width:2px;")
            sb.Append(vbNewLine)
            sb.Append("border-left-width:1px;}")
            sb.Append("p.underline {")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbNewLine)
            sb.Append("border-bottom-width:2px;")
            sb.Append(vbNewLine)
            sb.Append("border-top-width:0px;")
            sb.Append(vbNewLine)
            sb.Append("border-right-width:0px;")
            sb.Append(vbNewLine)
            sb.Append("border-left-width:0px;}")
            ' p.break is the page-break marker RunReport appends between cost center sections.
            sb.Append("p.break { page-break-before: always; }")
            sb.Append(vbNewLine)
            '*******************************
            sb.Append("</style>")
            sb.Append(vbNewLine)
            '*******************************

            mHTML = sb.ToString
            '--------------------------------------------------------------------------------------------
            '--Begin logic to gather the cost centers of the Originating Account.
            Dim arrID As New ArrayList
            Dim arrName As New ArrayList
            ' arrID and arrName are parallel lists. The same index gives a cost center's ID for
            ' the queries and its name for the section title, which is why counter advances in
            ' step with the loop.
            For Each dr As DataRow In mDSBalances.Tables("CCS").Rows
                arrID.Add(xNullFunctions.iNull(dr.Item("CostCenterID"), 0, True))
                arrName.Add(xNullFunctions.sNull(dr.Item("CostCenterName"), 0, True))
            Next dr
            ' Cost center 0 is appended last, with the name NONE, so a final section for ID 0
            ' always follows the real cost centers. When the CCS table is empty, it is the only
            ' section.
            arrID.Add(0)
            arrName.Add("NONE")
            '--End logic to gather the cost centers of the Originating Account.
            '--------------------------------------------------------------------------------------------
            '****************************************************
            '--LOOP THROUGH EACH ORIGINATING COST CENTER AND OBTAIN THE DETLS.
            Dim counter As Integer = 0
            ' One full section per cost center: reload balances, rebuild the primary types,
            ' render, then add a page break unless this is the last entry.
            For Each xCostCenter As Integer In arrID
                ' A new DataSet keeps the previous section's ytdBalances and Balances tables out
                ' of this one. It also keeps out the Used column, which ParseOutData adds to
                ' ytdBalances; adding a second column with the same name would throw.
                mDSBalances = New DataSet
                '****************************************************
                sSql = "EXEC [LoadReportingCCAccountBalancesByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," &
                       xNullFunctions.dNull(dFYPostingStart, 1, True) & "," &
                       xNullFunctions.dNull(mPostingEnd, 1, True) & "," &
                       xCostCenter
                '****************************************************
                If Not Globals.DT.SelectFill(sSql, "ytdBalances", mDSBalances, erMsg) Then Return False
                '****************************************************
                For Each xPeriod As DateRangeObject In mARDateRanges
                    ' Each range is loaded with the same stored procedure as the YTD load, using
                    ' that range's start and end. The result goes into a table named Balances plus
                    ' the range's index, for example Balances0 for the first range, and
                    ' ParseOutData finds it by rebuilding that name.
                    sSql = "EXEC [LoadReportingCCAccountBalancesByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," &
                           xNullFunctions.dNull(xPeriod.PostingStart, 1, True) & "," &
                           xNullFunctions.dNull(xPeriod.PostingEnd, 1, True) & "," &
                           xCostCenter
                    If Not Globals.DT.SelectFill(sSql, "Balances" & mARDateRanges.IndexOf(xPeriod).ToString, mDSBalances, erMsg) Then Return False
                Next
                '****************************************************
                If Not ParseOutData(mbShowAccountNumber, erMsg) Then
                    Return False
                End If
                ' Set before RunHTMLReport reads it for the section heading. For example, a title
                ' Trend and the cost center Sales give the heading Trend - Sales.
                mCurrentReportName = ReportTitle & " - " & arrName(counter)
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If
                ' No break is added after the last entry, the NONE section, so no empty page is
                ' printed at the end.
                If counter <> arrID.Count - 1 Then
                    mHTML &= "<p class=""break"">&nbsp;</p>"
                End If
                counter += 1
            Next xCostCenter
            mHTML &= "</body></html>"
            Return True
        Catch ex As Exception
            ' Logged and rethrown, so callers get an exception, not a False result, for failures
            ' that the query helpers do not report themselves.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Turns the current cost center's ytdBalances and Balances tables into the four primary-type
    ''' trees that RunHTMLReport reads. Each top-level account row becomes one CCAccount, with one
    ''' CCPeriodAmounts for every range whose rows pass the filters. Its YTD total comes from the
    ''' matching ytdBalances row the first time the account is met. Returns False with erMsg set on
    ''' any exception.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean


        Try


            ' The four trees are recreated on every call, so each cost center section starts empty
            ' and earlier sections cannot add to its totals.
            mIncome = New CCPrimaryType("Income")
            mExpense = New CCPrimaryType("Expense")
            mReserveIncome = New CCPrimaryType("Reserve Income")
            mReserveExpense = New CCPrimaryType("Reserve Expense")

            '--Add That default period cost center.
            Dim aCostCenter As New CostCenter

            ' Each primary type gets its own CostCenter instance. Sharing one would put income,
            ' expense and reserve accounts into a single ChildAccounts list.
            aCostCenter.CostCenterID = 0
            aCostCenter.CostCenterName = "Period"

            mIncome.CostCenters.Add(aCostCenter)

            aCostCenter = New CostCenter

            aCostCenter.CostCenterID = 0
            aCostCenter.CostCenterName = "Period"

            mExpense.CostCenters.Add(aCostCenter)

            aCostCenter = New CostCenter

            aCostCenter.CostCenterID = 0
            aCostCenter.CostCenterName = "Period"

            mReserveIncome.CostCenters.Add(aCostCenter)

            aCostCenter = New CostCenter

            aCostCenter.CostCenterID = 0
            aCostCenter.CostCenterName = "Period"

            mReserveExpense.CostCenters.Add(aCostCenter)

            '--now start parsing the stuff.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(System.Int32))
            ' The Used column added just before this loop is null on every YTD row at first. A row
            ' is set to 1 once it has been merged into an account, so no later range reads it
            ' again and the leftover pass after this loop does not add it a second time.
            For Each xPeriod As DateRangeObject In mARDateRanges
                '--Get the top level categories to seed everything.
                '--We process on the Balances Class line.
                Dim aIncome As Decimal
                Dim ayTDIncome As Decimal
                Dim iCount As Integer

                ' Only top-level rows, those with ParentID 0 or null, seed accounts. Each child
                ' row's Balance and TransactionCount are folded into its parent's figures, so
                ' children never become accounts of their own.
                For Each Balances As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(xPeriod).ToString).Select("ParentID = 0  OR ParentID IS NULL", "SortOrder, CategoryName, AccountNumber")
                    ' aIncome collects this range's balance of the parent and its children.
                    ' ayTDIncome is reset so that a later range, whose YTD row is already marked
                    ' Used, contributes 0 to it.
                    aIncome = xNullFunctions.decNull(Balances.Item("Balance"))
                    ayTDIncome = 0
                    iCount = xNullFunctions.iNull(Balances.Item("TransactionCount"))
                    ' Example: a parent balance of -100 with children at -20 and -5 gives aIncome
                    ' -125, and iCount becomes the sum of the three rows' TransactionCount values.
                    For Each childBal As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(xPeriod).ToString).Select("ParentID = " & xNullFunctions.iNull(Balances.Item("AccountID")))
                        aIncome += xNullFunctions.decNull(childBal.Item("Balance"))
                        iCount += xNullFunctions.iNull(childBal.Item("TransactionCount"))
                    Next childBal
                    ' Only the first range that meets an account finds its unused YTD row. The YTD
                    ' TransactionCount added here is why an account with YTD activity but no
                    ' activity in that range still passes the iCount test below and is created.
                    For Each tmpRow As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(Balances.Item("AccountID")))
                        ' Assigned, not added: the YTD amount starts from the parent's own YTD
                        ' balance, then the loop below adds the YTD balances of its children.
                        ayTDIncome = xNullFunctions.decNull(tmpRow.Item("Balance"))
                        iCount += xNullFunctions.iNull(tmpRow.Item("TransactionCount"))
                        tmpRow.Item("Used") = 1
                        ' Children are matched by ParentID without the Used filter and are marked
                        ' Used as well, so the leftover pass after the range loop skips them.
                        For Each tmpRowChild As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(Balances.Item("AccountID")))
                            ayTDIncome += xNullFunctions.decNull(tmpRowChild.Item("Balance"))
                            iCount += xNullFunctions.iNull(tmpRowChild.Item("TransactionCount"))
                            tmpRowChild.Item("Used") = 1
                        Next tmpRowChild
                    Next tmpRow

                    '--Don't process this account if there are no transactions.
                    '--Also, if this is a balance sheet item return
                    If iCount > 0 AndAlso Not IsBalanceSheetItem(xNullFunctions.sNull(Balances.Item("AccountType"))) Then
                        ' Balance sheet types and rows with no transactions were excluded above.
                        ' Of the rest, the first test that matches picks the tree, in the order
                        ' income, expense, reserve income, reserve expense. A type that matches
                        ' none is dropped without error.
                        Dim pRefParentObject As CCPrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(Balances.Item("AccountType"))) Then
                            pRefParentObject = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(Balances.Item("AccountType"))) Then
                            pRefParentObject = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(Balances.Item("AccountType"))) Then
                            pRefParentObject = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(Balances.Item("AccountType"))) Then
                            pRefParentObject = mReserveExpense
                        End If

                        If Not (pRefParentObject Is Nothing) Then
                            ' Receives the whole row. The detail rows in AddPrimaryObjSection are
                            ' listed from the type's Categories and their AccountTypes, and only
                            ' look up amounts in ChildAccounts by AccountID.
                            pRefParentObject.GetCategory(Balances)
                            '--Since we are just creating a running total, we are going to just get the
                            '--first cost center to store everything in since we are not interested in
                            '--cost centers.  we only did this to make the code reusable.
                            Dim pRefCostCenter As CostCenter = Nothing
                            ' Takes the first cost center, which is the Period one seeded at the
                            ' top of this method. Every account of a type is therefore stored in
                            ' that single ChildAccounts list.
                            For Each aCostCenter In pRefParentObject.CostCenters
                                pRefCostCenter = aCostCenter
                                Exit For
                            Next aCostCenter
                            If Not (pRefCostCenter Is Nothing) Then
                                Dim pRefCCAccount As CCAccount = Nothing
                                ' An account created in an earlier range only gains a new period
                                ' amount here. Its Total and YTDTotal keep the values set when it
                                ' was created.
                                pRefCCAccount = pRefCostCenter.GetChildAccount(xNullFunctions.iNull(Balances.Item("AccountID")))
                                If Not (pRefCCAccount Is Nothing) Then
                                    Dim cCCPeriodAmounts As New CCPeriodAmounts
                                    cCCPeriodAmounts.PeriodIndex = mARDateRanges.IndexOf(xPeriod)
                                    cCCPeriodAmounts.Total = aIncome
                                    pRefCCAccount.PeriodAmounts.Add(cCCPeriodAmounts)
                                Else
                                    ' First sighting: the account is created with this range's
                                    ' amount as its Total and as its first period amount, plus the
                                    ' YTD total gathered above. Example: an account first seen in
                                    ' range 2 with aIncome -80 and ayTDIncome -340 gets a period-2
                                    ' amount of -80 and a YTDTotal of -340.
                                    pRefCostCenter.ChildAccounts.Add(CreateCCChildAccount(Balances, aIncome, ayTDIncome, bShowAccountNumber, mARDateRanges.IndexOf(xPeriod)))
                                End If

                            End If

                        End If
                    End If

                Next Balances
            Next xPeriod
            '--Add additional YTD Rows
            For Each aRow As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "SortOrder, CategoryName, AccountNumber")
                ' Handles YTD rows never paired with a monthly row: fiscal-year activity with no
                ' top-level row in any shown month. These accounts get a YTDTotal and no period
                ' amounts, so their month cells render as zero.
                ' A child whose parent has its own YTD row is folded into that parent instead of
                ' being listed on its own.
                If mDSBalances.Tables("ytdBalances").Select("AccountID = " & xNullFunctions.iNull(aRow.Item("ParentID"))).Length > 0 Then Continue For
                ' Same parent-plus-children fold as the range pass, applied to the YTD table for
                ' rows no range consumed.
                Dim aIncome As Decimal
                Dim iCount As Integer

                aIncome = xNullFunctions.decNull(aRow.Item("Balance"))
                iCount = xNullFunctions.iNull(aRow.Item("TransactionCount"))
                ' Children are not marked Used here. They are kept out of their own listing by the
                ' parent check above, whose Select finds the parent row whether or not it is
                ' marked Used.
                For Each childBal As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(aRow.Item("AccountID")))
                    aIncome += xNullFunctions.decNull(childBal.Item("Balance"))
                    iCount += xNullFunctions.iNull(childBal.Item("TransactionCount"))
                Next childBal
                ' The same transaction-count and account-type filters as the range pass apply. A
                ' YTD-only row with zero transactions, or with a balance sheet type, is left out.
                If iCount > 0 AndAlso Not IsBalanceSheetItem(xNullFunctions.sNull(aRow.Item("AccountType"))) Then
                    Dim pRefParentObject As CCPrimaryType = Nothing
                    If IsIncome(xNullFunctions.sNull(aRow.Item("AccountType"))) Then
                        pRefParentObject = mIncome
                    ElseIf IsExpense(xNullFunctions.sNull(aRow.Item("AccountType"))) Then
                        pRefParentObject = mExpense
                    ElseIf IsReserveIncome(xNullFunctions.sNull(aRow.Item("AccountType"))) Then
                        pRefParentObject = mReserveIncome
                    ElseIf IsReserveExpense(xNullFunctions.sNull(aRow.Item("AccountType"))) Then
                        pRefParentObject = mReserveExpense
                    End If

                    If Not (pRefParentObject Is Nothing) Then
                        pRefParentObject.GetCategory(aRow)
                        '--Since we are just creating a running total, we are going to just get the
                        '--first cost center to store everything in since we are not interested in
                        '--cost centers.  we only did this to make the code reusable.
                        Dim pRefCostCenter As CostCenter = Nothing
                        For Each aCostCenter In pRefParentObject.CostCenters
                            pRefCostCenter = aCostCenter
                            Exit For
                        Next aCostCenter
                        If Not (pRefCostCenter Is Nothing) Then
                            ' Stored with only a YTD total, so lookups by period index find no
                            ' amount for this account in any range.
                            pRefCostCenter.ChildAccounts.Add(CreateYTDCCChildAccount(aRow, aIncome, bShowAccountNumber))
                        End If

                    End If
                End If
            Next aRow

            Return True

        Catch ex As Exception
            ' Any exception, including a missing Balances table or column, is reported through
            ' erMsg and a False result rather than thrown.
            erMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds an account from a top-level balance row with its first period amount. A failure to
    ''' read any field is passed on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As CCAccount
        Try
            ' CostCenterID 0 matches the single Period cost center the account is stored under in
            ' ParseOutData.
            Dim ca As New CCAccount(bShowAccountNumber) With {
                .AccountID = xNullFunctions.iNull(dr.Item("AccountID"), 0, True),
                .AccountName = xNullFunctions.sNull(dr.Item("AccountName"), 0, True),
                .AccountNumber = xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True),
                .CostCenterID = 0,
                .Total = TotBalance,
                .YTDTotal = YTDTotBalance
            }

            '--Add a new period amount
            Dim cCCPeriodAmounts As New CCPeriodAmounts
            ' The period amount repeats TotBalance, so the account's first range is recorded in
            ' both Total and PeriodAmounts. Later ranges go into PeriodAmounts only.
            cCCPeriodAmounts.Total = TotBalance
            cCCPeriodAmounts.PeriodIndex = PeriodIndex
            ca.PeriodAmounts.Add(cCCPeriodAmounts)

            Return ca
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds a YTD-only account with no period amounts. A failure to read any field is
    ''' passed on to the caller.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As CCAccount
        Try
            ' No Total is set and no period amount is added, so GetPeriodAmount calls in
            ' AddPrimaryObjSection find no entry for this account in any range.
            Return New CCAccount(bShowAccountNumber) With {
                .AccountID = xNullFunctions.iNull(dr.Item("AccountID"), 0, True),
                .AccountName = xNullFunctions.sNull(dr.Item("AccountName"), 0, True),
                .AccountNumber = xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True),
                .CostCenterID = 0,
                .YTDTotal = totBalance
            }
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Appends one section's table to mHTML from the four primary-type trees, so ParseOutData must
    ''' already have run for the same cost center. With mURD set, it builds the user-defined layout
    ''' and returns before the standard layout. Otherwise it writes the month-by-month table.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim mt As MethodTimeLogger = MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(),
                                                            "Shared.Report Execution",
                                                            True)
        Dim sw = Stopwatch.StartNew()
        Try



            ' These flags stay True for the standard layout. The user-defined branch resets them
            ' from the chosen columns before passing them to AddPrimaryObjSection.
            Dim bIncColPeriod As Boolean = True
            Dim bIncColYTD As Boolean = True
            Dim bIncColAccounts As Boolean = True

            '--Are we using the user defined data definition
            If Not mURD Is Nothing Then
                Try
                    ' With more than one cost center, per-cost-center Period and YTD columns are
                    ' added around the totals. ParseOutData seeds a single cost center, which
                    ' gives just Accounts, PeriodTotal and YTDTotal.
                    Dim bStartedTotalCol As Boolean = mIncome.CostCenters.Count > 1
                    '-------------------------------------------------------------------
                    'Code performed to build the rows begins here.
                    '-------------------------------------------------------------------
                    Dim dtReportRows As New DataTable
                    ' Column names carry meaning here. The column choice and the heading row below
                    ' find their columns by the period and ytd prefixes.
                    dtReportRows.Columns.Add("Accounts", GetType(String))

                    If bStartedTotalCol Then
                        For Each colmn As CostCenter In mIncome.CostCenters
                            dtReportRows.Columns.Add("PeriodCC" & colmn.CostCenterName, GetType(String))
                        Next colmn
                    End If

                    dtReportRows.Columns.Add("PeriodTotal", GetType(String))

                    If bStartedTotalCol Then
                        For Each colmn As CostCenter In mIncome.CostCenters
                            dtReportRows.Columns.Add("YTDCC" & colmn.CostCenterName, GetType(String))
                        Next colmn
                    End If

                    dtReportRows.Columns.Add("YTDTotal", GetType(String))

                    Dim listReportColumns As New ArrayList
                    '-------------------------------------------------------------------
                    mURD.SortColumns()

                    ' Only the column types listed in the definition switch a flag back on.
                    ' URDColumns1 is read after SortColumns, and its order becomes the order of
                    ' the output columns.
                    bIncColPeriod = False
                    bIncColYTD = False
                    bIncColAccounts = False
                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                        Select Case col.ColumnType
                            Case UserReportDefinition.ColumnTypes.IncomeAccounts
                                listReportColumns.Add("Accounts")
                                bIncColAccounts = True
                            Case UserReportDefinition.ColumnTypes.IncomePeriods
                                bIncColPeriod = True
                                For Each mCol As DataColumn In dtReportRows.Columns
                                    ' The prefix test trims and ignores case. One IncomePeriods
                                    ' entry brings in every period column in table order: PeriodCC
                                    ' columns first, then PeriodTotal.
                                    If mCol.ColumnName.Trim.ToLower.StartsWith("period") Then
                                        listReportColumns.Add(mCol.ColumnName)
                                    End If
                                Next mCol
                            Case UserReportDefinition.ColumnTypes.IncomeYTD
                                bIncColYTD = True
                                For Each mCol As DataColumn In dtReportRows.Columns
                                    If mCol.ColumnName.Trim.ToLower.StartsWith("ytd") Then
                                        listReportColumns.Add(mCol.ColumnName)
                                    End If
                                Next mCol
                        End Select
                    Next col
                    '-------------------------------------------------------------------
                    For Columnindex As Integer = 0 To listReportColumns.Count - 1
                        ' Moves the chosen columns to the front in the chosen order. Example:
                        ' choices YTD then Accounts give the list YTDTotal, Accounts, so YTDTotal
                        ' gets ordinal 0, Accounts 1, and the unchosen PeriodTotal drops to 2.
                        dtReportRows.Columns.Item(dtReportRows.Columns.IndexOf(listReportColumns(Columnindex))).SetOrdinal(Columnindex)
                    Next Columnindex

                    Dim HTML As New StringBuilder()


                    HTML.Append(Functions.BuildStyleSection(mURD, True, 0))
                    HTML.Append("<table width = ""100%"" border = ""0"">")
                    HTML.Append(vbNewLine)
                    HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                    ' Sets the colspan of the title rows. With one cost center this is 2 + 0 + 2 =
                    ' 4; with three it is 2 + 6 + 2 = 10.
                    Dim iTotalColumns As Integer = 2 + IIf(mIncome.CostCenters.Count > 1, mIncome.CostCenters.Count * 2, 0) + 2
                    Dim pCol1Width As String = """25%"""
                    Dim pStandardColumnWidth As String = """8%"""

                    HTML.Append("<thead>")
                    HTML.Append("<tr><td class=""header"" colspan=""")
                    HTML.Append(iTotalColumns.ToString)
                    HTML.Append(""">")
                    HTML.Append(ClientName)
                    HTML.Append("</th></tr>")
                    HTML.Append("<tr><td class=""header""  colspan=""")
                    HTML.Append(iTotalColumns.ToString)
                    HTML.Append(""">")
                    HTML.Append(ReportTitle)
                    HTML.Append("</th></tr>")
                    HTML.Append("<tr><td class=""header""  colspan=""")
                    HTML.Append(iTotalColumns.ToString)
                    HTML.Append(""">")
                    HTML.Append(mPostingStart.ToShortDateString)
                    HTML.Append(" - ")
                    HTML.Append(mPostingEnd.ToShortDateString)
                    HTML.Append("</td></tr>")
                    HTML.Append("<tr><td></td>")
                    HTML.Append("</thead>")
                    '--KEEPING THE COLUMN COUNT COUPLED WITH THE NUMBER OF COST CENTERS ADDED ABOVE EASY TO MAINTAIN.
                    '--YTD Periods are ignored.
                    '   WE HAVE TO RECONCILE THE CHANGE IN COSTCENTER COUNT.
                    Dim dr As DataRow = dtReportRows.NewRow
                    ' The first data row becomes the column-heading row. The first period column
                    ' gets one cell spanning all period columns, and the others are marked -|- so
                    ' the output loop writes nothing for them. With one cost center the span is 1;
                    ' with three it is 4, covering three PeriodCC columns and PeriodTotal.
                    dtReportRows.Rows.Add(dr)
                    Dim bTotalCol = False
                    If bIncColPeriod Then
                        For Each dc As DataColumn In dtReportRows.Columns
                            If dc.ColumnName.Trim.ToLower.StartsWith("period") Then
                                '--Take into account the total Column
                                If Not bTotalCol Then
                                    dr.Item(dc.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>"
                                    bTotalCol = True
                                Else
                                    dr.Item(dc.ColumnName) = "-|-"
                                End If
                            End If
                        Next dc
                    End If

                    ' The flag is reset so the YTD group gets its own spanning Year To Date cell.
                    bTotalCol = False
                    If bIncColYTD Then
                        For Each dc As DataColumn In dtReportRows.Columns
                            If dc.ColumnName.Trim.ToLower.StartsWith("ytd") Then
                                If Not bTotalCol Then
                                    dr.Item(dc.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & "Year To Date" & "</p></td>"
                                    bTotalCol = True
                                Else
                                    dr.Item(dc.ColumnName) = "-|-"
                                End If
                            End If
                        Next dc
                    End If

                    ' These calls and the net-income helpers below write nothing while mURD is
                    ' set. In this branch, the emitted rows come from dtReportRows.
                    If Not AddPrimaryObjSection(mIncome, HTML, pCol1Width, pStandardColumnWidth, iTotalColumns, dtReportRows, listReportColumns, bIncColAccounts, bIncColPeriod, bIncColYTD, erMsg) Then
                        Return False
                    End If

                    If Not AddPrimaryObjSection(mExpense, HTML, pCol1Width, pStandardColumnWidth, iTotalColumns, dtReportRows, listReportColumns, bIncColAccounts, bIncColPeriod, bIncColYTD, erMsg) Then
                        Return False
                    End If

                    AddNetIncomeLine(HTML, mIncome, mExpense, "Operating Net Income", dtReportRows)
                    dr = dtReportRows.NewRow
                    dtReportRows.Rows.Add(dr)
                    ' Spacer row. Only column 0, whichever column was moved there, gets a value;
                    ' the output loop turns the other empty cells into empty td elements.
                    dr.Item(0) = "<td>&nbsp;</td>"
                    ' Reserve sections are added only when either reserve tree reports items.
                    If (mReserveIncome.HasItems Or mReserveExpense.HasItems) Then
                        If Not AddPrimaryObjSection(mReserveIncome, HTML, pCol1Width, pStandardColumnWidth, iTotalColumns, dtReportRows, listReportColumns, bIncColAccounts, bIncColPeriod, bIncColYTD, erMsg) Then
                            Return False
                        End If
                        If Not AddPrimaryObjSection(mReserveExpense, HTML, pCol1Width, pStandardColumnWidth, iTotalColumns, dtReportRows, listReportColumns, bIncColAccounts, bIncColPeriod, bIncColYTD, erMsg) Then
                            Return False
                        End If

                        AddNetIncomeLine(HTML, mReserveIncome, mReserveExpense, "Reserve Net Income", dtReportRows)
                    End If
                    dr = dtReportRows.NewRow
                    dtReportRows.Rows.Add(dr)
                    dr.Item(0) = "<td>&nbsp;</td>"
                    AddTotalNetIncomeLine(HTML, mIncome, mExpense, mReserveIncome, mReserveExpense, dtReportRows)

                    ' Each DataRow becomes one tr. Null or empty values become an empty td. The
                    ' -|- marker becomes nothing, so no extra cells follow a spanning heading
                    ' cell. Any other value is written as it is, because these values already hold
                    ' complete td markup.
                    For Each dRow As DataRow In dtReportRows.Rows
                        HTML.Append("<tr>")
                        HTML.Append(vbNewLine)
                        For Each dkCol As DataColumn In dtReportRows.Columns
                            Dim sDAta As String = xNullFunctions.sNull(dRow.Item(dkCol.ColumnName), 0, True)
                            '--look for the blanks.
                            If sDAta = "" And Not sDAta = "-|-" Then
                                sDAta = "<td></td>"
                            ElseIf sDAta = "-|-" Then
                                sDAta = ""
                            End If
                            HTML.Append(sDAta)
                            ' A spacer cell follows the Accounts, PeriodTotal and YTDTotal
                            ' columns. PeriodCC and YTDCC columns get none.
                            If (dkCol.ColumnName.Trim.ToLower.StartsWith("accounts") Or _
                                dkCol.ColumnName.Trim.ToLower = "periodtotal" Or _
                                dkCol.ColumnName.Trim.ToLower = "ytdtotal") AndAlso _
                                dtReportRows.Columns.IndexOf(dkCol) <= dtReportRows.Columns.Count - 1 Then
                                HTML.Append("<td>&nbsp</td>")
                            End If
                        Next dkCol
                        HTML.Append("</tr>")
                        HTML.Append(vbNewLine)
                    Next dRow


                    HTML.Append("</td></tr></table>")
                    HTML.Append("</td></tr></table>")
                    HTML.Append(vbNewLine)
                    mHTML &= HTML.ToString
                    ' This branch returns here, so the standard layout below never runs for a
                    ' user-defined report.
                    Return True

                Catch ex As Exception
                    ' Failures in the user-defined branch come back as erMsg and False. Only
                    ' exceptions that escape both inner blocks reach the outer logging handler.
                    erMsg = ex.Message
                    Return False
                End Try

            End If

            Try
                Dim bldr As New StringBuilder
                bldr.Append("<table width = ""100%"" border = ""0"">")
                bldr.Append(vbNewLine)
                bldr.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")


                ' Two columns per range, a value cell and a spacer, plus the label column and the
                ' YTD column. Three ranges give 2 * 3 + 2 = 8.
                Dim iTotalColumns As Integer = 2 * mARDateRanges.Count + 2
                Dim pCol1Width As String = """20%"""
                ' The 80 percent left after the label column is split evenly among the ranges.
                ' Four ranges give 20%, while three give a fractional percentage.
                Dim pStandardColumnWidth As String = """" & 80 / mARDateRanges.Count & "%"""

                bldr.Append("<thead>")
                bldr.Append("<tr><td class=""header"" colspan=""")
                bldr.Append(iTotalColumns.ToString)
                bldr.Append(""">")
                bldr.Append(ClientName)
                bldr.Append("</th></tr>")
                bldr.Append("<tr><td class=""header""  colspan=""")
                bldr.Append(iTotalColumns.ToString)
                bldr.Append(""">")
                ' The section title with the cost center name, set in RunReport just before this
                ' call.
                bldr.Append(mCurrentReportName)
                bldr.Append("</th></tr>")
                bldr.Append("<tr><td class=""header""  colspan=""")
                bldr.Append(iTotalColumns.ToString)
                bldr.Append(""">")
                bldr.Append(mPostingStart.ToShortDateString)
                bldr.Append(" - ")
                bldr.Append(mPostingEnd.ToShortDateString)
                bldr.Append("</td></tr>")
                ' The leading empty cell sits over the label column. It is followed by one
                ' labelled cell and one spacer per range, matching the two columns per range
                ' counted in iTotalColumns.
                bldr.Append("<tr><td></td>")

                For Each dc As DateRangeObject In mARDateRanges
                    bldr.Append("<td align=""center""><p class=""BorderAround"">")
                    bldr.Append(dc.DateRangeString)
                    bldr.Append("</p></td>")
                    bldr.Append("<td></td>")
                Next dc
                bldr.Append("<td align=""center""><p class=""BorderAround"">YTD</p></td>") 'Net total column for ytd
                bldr.Append("</tr>")
                bldr.Append("</thead>")

                ' Income is written first and expense second, each as a full section, before the
                ' operating net line that combines them.
                If Not AddPrimaryObjSection(mIncome, bldr, pCol1Width, pStandardColumnWidth, iTotalColumns, Nothing, Nothing, bIncColAccounts, bIncColPeriod, bIncColYTD, erMsg) Then
                    Return False
                End If

                If Not AddPrimaryObjSection(mExpense, bldr, pCol1Width, pStandardColumnWidth, iTotalColumns, Nothing, Nothing, bIncColAccounts, bIncColPeriod, bIncColYTD, erMsg) Then
                    Return False
                End If

                AddNetIncomeLine(bldr, mIncome, mExpense, "Operating Net Income", Nothing)

                ' The reserve sections and their net line appear only when either reserve tree has
                ' items. The grand-total row below still adds both reserve trees in its sums
                ' either way.
                If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                    bldr.Append("<tr><td>&nbsp;</td></tr>")

                    If Not AddPrimaryObjSection(mReserveIncome, bldr, pCol1Width, pStandardColumnWidth, iTotalColumns, Nothing, Nothing, bIncColAccounts, bIncColPeriod, bIncColYTD, erMsg) Then
                        Return False
                    End If

                    If Not AddPrimaryObjSection(mReserveExpense, bldr, pCol1Width, pStandardColumnWidth, iTotalColumns, Nothing, Nothing, bIncColAccounts, bIncColPeriod, bIncColYTD, erMsg) Then
                        Return False
                    End If

                    AddNetIncomeLine(bldr, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                End If


                bldr.Append("<tr><td>&nbsp;</td></tr>")
                ' Grand total across all four trees, labelled with the caller's net-income label.
                AddTotalNetIncomeLine(bldr, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)

                bldr.Append("</td></tr></table>")
                bldr.Append("</td></tr></table>")
                bldr.Append(vbNewLine)
                ' Appended to mHTML, which already holds the head, the styles and any earlier
                ' sections.
                mHTML &= bldr.ToString

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Writes one primary type: a header row, then for each category a title row, one row per
    ''' account type and a category total row, then a total row for the whole type. Amounts use
    ''' FormatCurrency with two decimals and are negated when the type's name contains income.
    ''' Returns False with erMsg set on an exception, and writes nothing while mURD is set.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As CCPrimaryType, ByRef HTML As StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, _
                                          ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean
        '-------------------------------------------------------------------------
        '--User Defined Report
        'The below condition has to be avoided when capturing into a dataTable instead of HTML.
        '-------------------------------------------------------------------------
        If mURD Is Nothing Then
            Try
                ' Per-cost-center columns are written only when the type has more than one cost
                ' center. With the single Period cost center from ParseOutData, only the total
                ' columns appear.
                Dim bStartedTotalCol As Boolean = PrimObj.CostCenters.Count > 1
                Dim bislncome As Boolean = False

                ' Case-insensitive substring test: Income and Reserve Income match, while Expense
                ' and Reserve Expense do not.
                If PrimObj.Name.Trim.ToLower.Contains("income") Then bislncome = True
                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" width=")
                HTML.Append(col1Width)
                HTML.Append("><b>")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b></td>")

                Dim aPeriodTotal As Decimal
                Dim aRunningTotal As Decimal
                'Write out header info
                '----------------------
                If bStartedTotalCol Then
                    For Each xCostCenter As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=")
                        HTML.Append(standardColWid)
                        HTML.Append(">")
                        HTML.Append(xCostCenter.CostCenterName)
                        HTML.Append("</th>")
                    Next
                End If
                '-----------------------------------------------------------------
                For Each dateRangeElem As DateRangeObject In mARDateRanges
                    ' One blank heading and one 4px spacer per range, mirroring the value and
                    ' spacer cells in each detail row.
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append("></th>") 'I decided to leave the period label blank on the YTDs
                    '----------------------
                    HTML.Append("<th align=""right"" width=""4px""></th>")
                    '----------------------
                Next dateRangeElem
                ' The Total heading text appears only with several cost centers; with one, the
                ' cell is blank.
                HTML.Append("<th width=")
                HTML.Append(standardColWid)
                HTML.Append(">")
                HTML.Append(IIf(bStartedTotalCol, "Total", ""))
                HTML.Append("</th>")
                HTML.Append("<th width = ""2""></th>")
                If bStartedTotalCol Then
                    For Each xCostCenter As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=")
                        HTML.Append(standardColWid)
                        HTML.Append(">")
                        HTML.Append(xCostCenter.CostCenterName)
                        HTML.Append("</th>")
                    Next
                End If
                HTML.Append("<th align=""right"" width=")
                HTML.Append(standardColWid)
                HTML.Append(">")
                HTML.Append(IIf(bStartedTotalCol, "Total", ""))
                HTML.Append("</th>") 'Net total column for ytd
                HTML.Append("</tr>")
                '-----------------------------------------------------------------

                '-----------------------------------------------------------------
                '--LOOP THROUGH CATEGORY AND WRITE OUT DETAILS
                aPeriodTotal = 0
                ' aPeriodTotal is reset at each level of these loops. Every printed cell holds one
                ' account or one cost center for one range, never a running sum across ranges.
                For Each cCategory As CCCategory In PrimObj.Categories
                    aPeriodTotal = 0
                    HTML.Append("<tr><td colspan=""")
                    HTML.Append(totColumnCount)
                    HTML.Append("""><u>")
                    HTML.Append(cCategory.CategoryName)
                    HTML.Append("</u></td></tr>")

                    '-----------------------------------------------------------------

                    '-----------------------------------------------------------------
                    '--LOOP THROUGH ACCOUNT TYPES AND OUTPUT DETAILS
                    cCategory.AccountTypes.Sort()
                    ' Account types are sorted in place before printing, so rendering also
                    ' reorders the category's stored list.
                    For Each cAccountType As CCAccountType In cCategory.AccountTypes
                        HTML.Append("<tr>")
                        HTML.Append("<td>")
                        HTML.Append(cAccountType.ToString)
                        HTML.Append("</td>")
                        aPeriodTotal = 0
                        For Each cCostCenters As CostCenter In PrimObj.CostCenters
                            '-----------------------------------------------------------------
                            For Each tRange As DateRangeObject In mARDateRanges

                                aPeriodTotal = 0
                                ' Looks up the account with the same AccountID, and Exit For stops
                                ' at the first match. A missing account, or one with no amount for
                                ' this range, such as a YTD-only account, leaves the cell at 0.
                                For Each pAccount As CCAccount In cCostCenters.ChildAccounts
                                    If pAccount.AccountID = cAccountType.AccountID Then
                                        Dim cCCPeriodAmounts As CCPeriodAmounts
                                        cCCPeriodAmounts = pAccount.GetPeriodAmount(mARDateRanges.IndexOf(tRange))
                                        If cCCPeriodAmounts Is Nothing Then Exit For
                                        aPeriodTotal += cCCPeriodAmounts.Total
                                        Exit For
                                    End If
                                Next pAccount
                                HTML.Append("</td>")
                                HTML.Append("<td align=""right"">")
                                ' Example: a stored -1250.5 on an income type prints as a positive
                                ' 1250.50 currency value. On an expense type, a stored 1250.5
                                ' prints unchanged.
                                HTML.Append(FormatCurrency(IIf(bislncome, aPeriodTotal * -1, aPeriodTotal), 2))
                                HTML.Append("</td>") 'Empty column
                                HTML.Append("<td>&nbsp</td>")
                            Next tRange
                        Next cCostCenters
                        '-----------------------------------------------------------------

                        '-----------------------------------------------------------------
                        '--LOOP THROUGH COST CENTER AND DRAW OUT ACCOUNT BALANCES
                        aPeriodTotal = 0
                        ' YTD cells: with several cost centers, each gets its own cell. The last
                        ' cell sums YTDTotal over all cost centers that hold the account.
                        For Each xCostCenter As CostCenter In PrimObj.CostCenters
                            If bStartedTotalCol Then
                                HTML.Append("<td align=""right"">")
                            End If
                            For Each pAccount As CCAccount In xCostCenter.ChildAccounts
                                If pAccount.AccountID = cAccountType.AccountID Then
                                    If bStartedTotalCol Then
                                        HTML.Append(FormatCurrency(IIf(bislncome, pAccount.YTDTotal * -1, pAccount.YTDTotal), 2))
                                    End If
                                    ' Summed even when the per-cost-center cell is not written, so
                                    ' the final YTD cell carries the value with a single cost
                                    ' center too.
                                    aPeriodTotal += pAccount.YTDTotal
                                    Exit For
                                End If
                            Next pAccount
                            '--Output accounts total
                            HTML.Append("</td>")
                        Next xCostCenter
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(IIf(bislncome, aPeriodTotal * -1, aPeriodTotal), 2))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                    Next cAccountType

                    '--Output category Account Total
                    '------------------------------
                    HTML.Append("<tr>")
                    HTML.Append("<td width=")
                    HTML.Append(col1Width)
                    HTML.Append("><u>Total ")
                    HTML.Append(cCategory.CategoryName)
                    HTML.Append("</u></td>")

                    aPeriodTotal = 0
                    For Each xCostCenter As CostCenter In PrimObj.CostCenters
                        For Each tempRange As DateRangeObject In mARDateRanges

                            aPeriodTotal = 0
                            Dim aCCTotPeriod As Decimal = 0
                            ' The category's period totals come from its own per-cost-center,
                            ' per-range totals, looked up by range index. A missing CCTotal prints
                            ' as 0.
                            Dim TotPeriod As CCTotal = cCategory.GetPeriodCostCenterTotal(xCostCenter, mARDateRanges.IndexOf(tempRange))
                            If Not TotPeriod Is Nothing Then
                                aCCTotPeriod = TotPeriod.Total
                                aPeriodTotal += aCCTotPeriod
                            End If

                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(FormatCurrency(IIf(bislncome, aPeriodTotal * -1, aPeriodTotal), 2))
                            HTML.Append("</td>") 'Empty column
                            HTML.Append("<td></td>")
                        Next tempRange
                    Next xCostCenter

                    aPeriodTotal = 0

                    For Each xCostCenter As CostCenter In PrimObj.CostCenters
                        If bStartedTotalCol Then
                            HTML.Append("<td class=""total"" align=""right"">")
                        End If
                        Dim aCCTotPeriod As Decimal = 0
                        ' The category's YTD total for this cost center. The &nbsp; written below
                        ' when there is none keeps the cell non-empty.
                        Dim CCPeriodTotal As CCTotal = cCategory.GetYTDCostCenterTotal(xCostCenter)
                        If Not CCPeriodTotal Is Nothing Then
                            aCCTotPeriod = CCPeriodTotal.Total
                            If bStartedTotalCol Then
                                HTML.Append(FormatCurrency(IIf(bislncome, aCCTotPeriod * -1, aCCTotPeriod), 2))
                            End If
                            aPeriodTotal += aCCTotPeriod
                        Else
                            If bStartedTotalCol Then
                                HTML.Append("&nbsp;") 'Add blank to avoid shifting out columns when printing.
                            End If
                        End If
                        If bStartedTotalCol Then HTML.Append("</td>")
                    Next xCostCenter

                    '-----------------------------------------------------------------------
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(IIf(bislncome, aPeriodTotal * -1, aPeriodTotal), 2))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                Next cCategory

                '-----------------------------------------------------------------------------
                '--END Loop for accounts and output totals
                '-----------------------------------------------------------------------------
                '--OUTPUT PRIMARY TYPE TOTALS
                '------------------------------
                HTML.Append("<tr>")
                HTML.Append("<td style=""font-style:italic;"">Total ")
                HTML.Append(PrimObj.Name)
                HTML.Append("</td>")

                ' Type totals per range are summed directly from the accounts' period amounts, not
                ' from the categories. Example: accounts with -120 and -30 in range 1, plus one
                ' YTD-only account, give -150, which prints as 150 for an income type.
                aRunningTotal = 0
                For Each xCostCenter As CostCenter In PrimObj.CostCenters
                    For Each tempRange As DateRangeObject In mARDateRanges
                        aRunningTotal = 0
                        If xCostCenter.ChildAccounts.Count > 0 Then
                            Dim aCCTotPeriod As Decimal = 0
                            For Each pAccount As CCAccount In xCostCenter.ChildAccounts
                                Dim pAmount As CCPeriodAmounts = pAccount.GetPeriodAmount(mARDateRanges.IndexOf(tempRange))
                                If pAmount Is Nothing Then
                                    Continue For
                                End If

                                aCCTotPeriod += pAmount.Total
                            Next pAccount
                            '-----------------------------------------------------------------------
                            aRunningTotal += aCCTotPeriod
                        End If
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(IIf(bislncome, aRunningTotal * -1, aRunningTotal), 2))
                        HTML.Append("</td>") 'Empty column
                        HTML.Append("<td></td>")
                    Next tempRange
                Next xCostCenter

                aRunningTotal = 0

                ' The YTD type total uses each cost center's YTDCostCenterTotal. Cost centers
                ' without accounts add nothing.
                For Each xCostCenter As CostCenter In PrimObj.CostCenters
                    If bStartedTotalCol Then
                        HTML.Append("<td align=""right"">")
                    End If
                    If xCostCenter.ChildAccounts.Count > 0 Then
                        If bStartedTotalCol Then
                            HTML.Append(FormatCurrency(IIf(bislncome, xCostCenter.YTDCostCenterTotal * -1, xCostCenter.YTDCostCenterTotal), 2))
                        End If
                        aRunningTotal += xCostCenter.YTDCostCenterTotal
                    End If
                Next xCostCenter

                '-----------------------------------------------------------------------
                HTML.Append("</td>")
                '-------------------------
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(IIf(bislncome, aRunningTotal * -1, aRunningTotal), 2))
                HTML.Append("</td>")
                HTML.Append("</tr>")
                ' Two blank rows separate this type from the next section.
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
    ''' Writes one net line for an income tree and its expense tree. For each cost center and range,
    ''' it adds income and expense as stored, then negates the sum. Example: income -1000 and
    ''' expense 600 give -400, which prints as 400; an expense of 1200 gives 200, which prints as a
    ''' negative amount. Writes nothing while mURD is set.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As CCPrimaryType, ByVal PrimObjExpense As CCPrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)
        '-------------------------------------------------------------------------
        '--User Defined Report
        'The below condition has to be avoided when capturing into a dataTable instead of HTML.
        '-------------------------------------------------------------------------
        If mURD Is Nothing Then
            Dim aPeriodTotal As Decimal = 0
            ' Column layout follows the income tree's cost-center count.
            Dim bStartedTotalCol As Boolean = PrimObjIncome.CostCenters.Count > 1

            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")

            Dim aCostCenterIncome As CostCenter
            Dim aCostCenterExpense As CostCenter


            '--LOOP THROUGH COST CENTER AND DRAW OUT ACCOUNT BALANCES
            For iCostCenter As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                ' Cost centers are paired by position, so the expense tree needs at least as many
                ' cost centers as the income tree, in the same order. ParseOutData seeds one
                ' Period cost center in each tree.
                aCostCenterIncome = PrimObjIncome.CostCenters.Item(iCostCenter)
                aCostCenterExpense = PrimObjExpense.CostCenters.Item(iCostCenter)
                '--Logic to incorporate date range class.
                ' here we iterate through the different periods that have been picked up in the balances section.
                '-------------------------------------------------
                For Each eachPeriod As DateRangeObject In mARDateRanges
                    aPeriodTotal = 0
                    ' PeriodCostCenterTotal is read by range index, the same index stored as
                    ' PeriodIndex when the amounts were built.
                    Dim aNetIncomePeriodTotal As Decimal = aCostCenterIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(eachPeriod)) + aCostCenterExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(eachPeriod))
                    aPeriodTotal += aNetIncomePeriodTotal

                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(aPeriodTotal * -1, 2))
                    HTML.Append("</td>") 'Empty column
                    HTML.Append("<td>&nbsp;</td>")
                Next eachPeriod
            Next iCostCenter

            '-------------------------------------------------
            aPeriodTotal = 0
            '--output total column
            For iCostCenter As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim aCostCenterIncome1 As CostCenter = PrimObjIncome.CostCenters.Item(iCostCenter)
                Dim aCostCenterExpense1 As CostCenter = PrimObjExpense.CostCenters.Item(iCostCenter)

                ' Net YTD per cost center, added into aPeriodTotal for the final cell. The
                ' per-cost-center cell is printed only with several cost centers.
                Dim aNetYTDIncome As Decimal = aCostCenterIncome1.YTDCostCenterTotal + aCostCenterExpense1.YTDCostCenterTotal
                aPeriodTotal += aNetYTDIncome

                If bStartedTotalCol Then
                    HTML.Append("<td class=""total"" align=""right"">")
                End If
                If bStartedTotalCol Then
                    HTML.Append(FormatCurrency(aNetYTDIncome * -1, 2))
                End If
                If bStartedTotalCol Then
                    HTML.Append("</td>")
                End If
            Next

            '---------------------------------------------------
            '--End Loop for accounts and output totals
            '--OUTPUT Total Column for ytd.
            HTML.Append("<td class=""total"" align=""right"">")
            HTML.Append(FormatCurrency(aPeriodTotal * -1, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If
    End Sub
    ''' <summary>
    ''' Grand-total row: the same sum-and-negate as AddNetIncomeLine, over all four trees, labelled
    ''' with mNetIncomeLabel. Example: income -1000, expense 600, reserve income -50 and reserve
    ''' expense 20 give -430, which prints as 430. The trees are paired by cost-center position, so
    ''' the reserve trees need at least as many cost centers as the income tree.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As CCPrimaryType, ByVal PrimObjExpense As CCPrimaryType, _
    ByVal PrimObjResIncome As CCPrimaryType, ByVal PrimObjResExpense As CCPrimaryType, ByRef dt As DataTable)
        '-------------------------------------------------------------------------
        '--User Defined Report
        'The below condition has to be avoided when capturing into a dataTable instead of HTML.
        '-------------------------------------------------------------------------
        If mURD Is Nothing Then
            Dim aPeriodTotal As Decimal = 0
            Dim bStartedTotalCol As Boolean = PrimObjIncome.CostCenters.Count > 1

            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(mNetIncomeLabel)
            HTML.Append("</td>")

            Dim aCostCenterIncome As CostCenter
            Dim aCostCenterExpense As CostCenter
            Dim aCostCenterResIncome As CostCenter
            Dim aCostCenterResExpense As CostCenter
            'LOOP THROUGH COST CENTER AND DRAW OUT ACCOUNT BALANCES
            For iCostCenter As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                aCostCenterIncome = PrimObjIncome.CostCenters.Item(iCostCenter)
                aCostCenterExpense = PrimObjExpense.CostCenters.Item(iCostCenter)
                aCostCenterResIncome = PrimObjResIncome.CostCenters.Item(iCostCenter)
                aCostCenterResExpense = PrimObjResExpense.CostCenters.Item(iCostCenter)
                '-------------------------------------------------
                For Each eachPeriod As DateRangeObject In mARDateRanges
                    ' aPeriodTotal is reset for every range, so the cell written each time shows
                    ' the same figure as aNetIncome for this cost center and range.
                    aPeriodTotal = 0
                    Dim aNetIncome As Decimal = aCostCenterIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(eachPeriod)) + aCostCenterExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(eachPeriod)) + _
                    aCostCenterResIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(eachPeriod)) + aCostCenterResExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(eachPeriod))
                    aPeriodTotal += aNetIncome

                    ' With several cost centers, a per-cost-center cell is written before that
                    ' cell.
                    If bStartedTotalCol Then HTML.Append("<td class=""total"" align=""right"">")
                    If bStartedTotalCol Then HTML.Append(FormatCurrency(aNetIncome * -1, 2))

                    If bStartedTotalCol Then HTML.Append("</td>")
                    '--Output totals column for each disctinct cost center - added in second loop
                    HTML.Append("<td class=""total"" align=""right"">")

                    HTML.Append(FormatCurrency(aPeriodTotal * -1, 2))
                    HTML.Append("</td>") 'Empty column
                    HTML.Append("<td>&nbsp;</td>")
                Next eachPeriod
            Next iCostCenter

            '-------------------------------------------------
            aPeriodTotal = 0
            ' YTD pass: adds the four trees' YTDCostCenterTotal for each cost center and
            ' accumulates them for the final cell.
            For iCostCenter As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim aCostCenterIncome1 As CostCenter = PrimObjIncome.CostCenters.Item(iCostCenter)
                Dim aCostCenterExpense1 As CostCenter = PrimObjExpense.CostCenters.Item(iCostCenter)
                Dim aCostCenterResIncome1 As CostCenter = PrimObjResIncome.CostCenters.Item(iCostCenter)
                Dim aCostCenterResExpense1 As CostCenter = PrimObjResExpense.CostCenters.Item(iCostCenter)

                Dim aNetYTDIncome As Decimal = aCostCenterIncome1.YTDCostCenterTotal + aCostCenterExpense1.YTDCostCenterTotal + _
                aCostCenterResIncome1.YTDCostCenterTotal + aCostCenterResExpense1.YTDCostCenterTotal
                aPeriodTotal += aNetYTDIncome


                If bStartedTotalCol Then
                    HTML.Append("<td class=""total"" align=""right"">")
                End If
                If bStartedTotalCol Then
                    HTML.Append(FormatCurrency(aNetYTDIncome * -1, 2))
                End If
                If bStartedTotalCol Then
                    HTML.Append("</td>")
                End If
            Next
            '---------------------------------------------------
            '--End Loop for accounts and output totals
            '--OUTPUT Total Column
            HTML.Append("<td class=""total"" align=""right"">")
            ' Final YTD grand total across all cost centers, negated like every other net figure.
            HTML.Append(FormatCurrency(aPeriodTotal * -1, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If
    End Sub

End Class
