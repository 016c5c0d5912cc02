' Builds a DataSet of account balances, budget figures and name/value totals for one of several
' custom budget, forecast and operating/capital reports, chosen by the report ID passed to the
' constructor. The constructor fixes the client, the posting window and two budget IDs.
' GenerateDataset must then be called; it fills a fresh DataSet, which the Dataset property hands
' out. Most branches read the client's fiscal start month, build twelve DateRangeObject months
' from that start, and name per-month tables by month index, such as Balances0 or Budgeted11.
' Starting and ending totals go into an NVP table of Name/Value rows, which gains a CCID column in
' the cost-center variants.
Imports AlmeVo
Imports AlmeVo.Enums

''' <summary>
''' ClientID, ClientName and ReportTitle are set on the base class by the constructor and read by
''' every query below. The base class's run methods are overridden here only to log their timing.
''' </summary>
Public Class PELRAVELCustomReportDataGenerator
    Inherits CommonClasses.ReportBase
#Region "Definitions"
    ''' <summary>
    ''' Holds the result of GenerateDataset. It is Nothing until the first call, and each call
    ''' replaces it with a new DataSet, so table names such as NVP and COA never clash across runs.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Fiscal start month. It must be 1 to 12, or the New Date calls that use it throw. Every
    ''' branch except the monthly-flow and the cost-center operating/capital summary overwrites it
    ''' from the Clients table; those two never read it.
    ''' </summary>
    Private mFYMonth As Integer = 1
    ''' <summary>
    ''' The constructor sets this to the start day at midnight. Most fiscal branches replace it with
    ''' the first day of the fiscal year. The monthly-flow and cost-center summary branches keep the
    ''' caller's date and use it for their beginning balances.
    ''' </summary>
    Private mPostingStart As Date
    ''' <summary>
    ''' End day at 23:59:59, so comparisons against a month's PostingEnd include that whole final
    ''' day.
    ''' </summary>
    Private mPostingEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    Private mURD As UserReportDefinition = Nothing
    Private mARSummaryObjects As ArrayList
    ''' <summary>
    ''' Twelve DateRangeObject months starting at the fiscal start. A month's position in the list
    ''' is both the index sent to the budget procedures and the numeric suffix of its Balances and
    ''' Budgeted tables.
    ''' </summary>
    Private mARDateRanges As ArrayList
    ''' <summary>
    ''' Picks the branch in GenerateDataset. A value that matches none of the branches makes
    ''' GenerateDataset return True with an empty DataSet.
    ''' </summary>
    Private mReportID As ReportTypes = ReportTypes.rptPELRAVELBudgetVariance
    ''' <summary>
    ''' Budget whose figures feed the Budgeted tables in the forecast and cost-center branches, and
    ''' the annual budget load in the operating/capital branch.
    ''' </summary>
    Private mCurrentBudgetID As Integer = 0
    ''' <summary>
    ''' Budget whose figures stand in for actuals in months after the posting end, in both forecast
    ''' variance branches.
    ''' </summary>
    Private mProjectedBudgetID As Integer = 0
#End Region
#Region "Properties"
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "PELRAVELReportDataGen"
        End Get
    End Property

#End Region
#Region "Constructors"
    ''' <summary>
    ''' Stores the client, title, date window and budget IDs without touching the database. The
    ''' start is cut to midnight and the end moved to 23:59:59 of its day, so a one-day window
    ''' covers the whole day. The fiscal start month argument is not stored; GenerateDataset reads
    ''' the month from the Clients table instead.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal bShowAccountNumber As Boolean, _
                                 ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal iCurrentBudgetID As Integer, ByVal iProjectedBudgetID As Integer, ByVal ReportID As Integer)
        MyBase.New(_cp, ReportID)
        ' The Integer report ID converts to the ReportTypes enum here without a range check. A
        ' number outside the enum still converts and then falls through every branch of
        ' GenerateDataset.
        mReportID = ReportID
        Me.ClientID = iClientID
        Me.ClientName = sClientName
        Me.ReportTitle = sReportName
        mPostingStart = New Date(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        mPostingEnd = New Date(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mCurrentBudgetID = iCurrentBudgetID
        mProjectedBudgetID = iProjectedBudgetID
    End Sub

#End Region
#Region "Methods"
    ''' <summary>
    ''' Runs the queries for the current report type and leaves the tables in mDSBalances. A checked
    ''' step that fails returns False at once, with erMsg as the failing call left it. Tables loaded
    ''' before the failure stay in the DataSet. On success every branch reaches the final Return
    ''' True.
    ''' </summary>
    Public Function GenerateDataset(ByRef erMsg As String) As Boolean
        Dim sSQL As String = ""
        mDSBalances = New DataSet
        ' Budget variance: monthly actuals up to the posting end, set against budgeted figures for
        ' all twelve fiscal months, plus opening totals for accounts 130000 to 130499.
        If mReportID = ReportTypes.rptPELRAVELBudgetVariance Then
            ' The client's fiscal start month lands in mFYMonth. A failure here returns False
            ' before any table is built.
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False



            'Get FY Dates 
            Dim year As Integer = mPostingEnd.Year
            Dim month As Integer = mPostingEnd.Month

            'If months start > month end month
            If mFYMonth > mPostingEnd.Month Then
                ' Worked example: with fiscal start month 7 and a posting end in month 3, year
                ' becomes the posting year minus one, so the fiscal year began in month 7 of the
                ' previous calendar year. When the start month equals the end month, year stays
                ' and the fiscal year begins on day 1 of the posting month.
                year = mPostingEnd.Year - 1
            End If

            ' First day of the fiscal year at midnight. It starts the year-to-date range and is
            ' the date used for the opening balances.
            Dim FYStartDate As New Date(year, mFYMonth, 1, 0, 0, 0)
            FYStartDate.AddMinutes(-1)
            ' The constructor's start date is replaced here, so this report ignores the caller's
            ' start and always begins at the fiscal start.
            mPostingStart = FYStartDate

            Dim dtMonth As Date = mPostingStart
            mARDateRanges = New ArrayList
            ' Each pass starts on day 1, so AddMonths(1).AddDays(-1) lands on that month's last
            ' day. With fiscal start month 11, the twelve ranges run from month 11 through month
            ' 10 of the next year, and dtMonth stays on day 1 throughout.
            For i = 0 To 11
                Dim dro As New DateRangeObject(dtMonth, dtMonth.AddMonths(1).AddDays(-1))
                mARDateRanges.Add(dro)
                dtMonth = dtMonth.AddMonths(1)
            Next

            'Add the starting balances 
            sSQL = "EXEC GetBudgetReportAccountList " & xNullFunctions.iNull(Me.ClientID, 1, True)

            ' GetBudgetReportAccountList supplies the COA table. The filter below reads only its
            ' AccountNumber and AccountID columns.
            If Not DT.SelectFill(sSQL, "COA", mDSBalances, erMsg) Then Return False

            'Get only cash accounts
            Dim alAllAccounts As New ArrayList
            ' Keeps the ID of every account numbered 130000 through 130499. A row whose number or
            ' ID throws on conversion is skipped by the empty Catch, so it does not end the run.
            For Each dr As DataRow In mDSBalances.Tables("COA").Rows
                Try
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= "130000" And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= "130499" Then
                        alAllAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    End If
                Catch ex As Exception

                End Try
            Next

            ' NVP holds the named totals for the report. It is added even when no account
            ' qualifies, and in that case it stays empty.
            Dim dt1 As DataTable = New DataTable("NVP")
            dt1.Columns.Add("Name", GetType(String))
            dt1.Columns.Add("Value", GetType(Decimal))

            mDSBalances.Tables.Add(dt1)
            Dim drAdj As DataRow = Nothing
            Dim drEnd As DataRow = Nothing

            ' The two starting-balance rows exist only when at least one account qualified.
            ' Anything that reads them must allow for their absence.
            If alAllAccounts.Count > 0 Then
                drAdj = dt1.NewRow
                drAdj("Name") = "ActualStartingBalance"
                drAdj("Value") = 0.0F
                drEnd = dt1.NewRow
                drEnd("Name") = "BudgetStartingBalance"
                drEnd("Value") = 0.0F


                ' Sums two figures over the qualifying accounts. The balance as of the fiscal
                ' start goes into ActualStartingBalance, and PriorYearEstBalance for the year
                ' before the fiscal start's year goes into BudgetStartingBalance. Example: two
                ' accounts at 1,000 and 250 give an actual start of 1,250.
                For Each iAcct As Integer In alAllAccounts
                    sSQL = "EXEC [GetAccountBalanceByDate] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(FYStartDate, 1, True)
                    Dim decAdjAmount As Decimal = 0
                    If Not DT.SelectScalarObject(sSQL, decAdjAmount, "dec", erMsg) Then Return False
                    drAdj("Value") += xNullFunctions.decNull(decAdjAmount, 0, True)

                    sSQL = "EXEC [PriorYearEstBalance] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.iNull(FYStartDate.Year - 1, 1, True)
                    decAdjAmount = 0
                    ' This call's Boolean is not tested, so the loop carries on whatever it
                    ' returns and adds decAdjAmount as it stands after the call.
                    DT.SelectScalarObject(sSQL, decAdjAmount, "dec", erMsg)
                    drEnd("Value") += xNullFunctions.decNull(decAdjAmount, 0, True)
                Next
                ' The rows join the table only after the loop. An early Return False inside the
                ' loop leaves NVP without them.
                dt1.Rows.Add(drAdj)
                dt1.Rows.Add(drEnd)
                dt1.AcceptChanges()
            End If

            ' ytdBalances spans the fiscal start through the posting end in one query, rather than
            ' being a sum of the monthly tables.
            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(FYStartDate, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True)
            If Not DT.SelectFill(sSQL, "ytdBalances", Me.mDSBalances, erMsg) Then Return False


            ' ArrayList.IndexOf compares with Object.Equals, which DateRangeObject does not
            ' override, so it returns each range's own position, 0 to 11.
            For Each dro As DateRangeObject In Me.mARDateRanges

                ' Only months that end on or before the posting end get a Balances table. With a
                ' posting end on day 15, that month ends later, at 23:59:59 of its last day, and
                ' is left out. The Balances tables can therefore stop one month short of the
                ' posting month.
                If dro.PostingEnd <= mPostingEnd Then
                    sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(dro.PostingStart, 1, True) & "," & xNullFunctions.dNull(dro.PostingEnd, 1, True)
                    If Not DT.SelectFill(sSQL, "Balances" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False
                End If

                Dim idx As Integer = mARDateRanges.IndexOf(dro)
                ' Budgeted tables are loaded for all twelve months, past and future. Each call
                ' passes year, the fiscal start's calendar year, and idx as both the first and the
                ' last month index.
                sSQL = "EXEC [LoadReportingAccountBudgetedByRange] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(year, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(idx, 1, True)
                If Not DT.SelectFill(sSQL, "Budgeted" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False

            Next
        ElseIf mReportID = ReportTypes.rptPELRAVELForecastVariance Then
            ' Forecast variance: actuals for months that end by the posting end, and projected
            ' budget figures in place of actuals for the later months, each beside the current
            ' budget.
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False
            'Get FY Dates 
            Dim year As Integer = mPostingEnd.Year
            Dim month As Integer = mPostingEnd.Month
            'If months start > month end month
            Dim FYStartDate As Date = New Date(year, mFYMonth, 1, 0, 0, 0)
            ' FYStartDate falls on day 1 at midnight and mPostingEnd at 23:59:59, so the move back
            ' a year happens only when the fiscal start month lies after the posting end month.
            ' year then follows the fiscal start's year, and that is the value the projected
            ' budget call below receives.
            If FYStartDate >= mPostingEnd Then
                FYStartDate = FYStartDate.AddYears(-1)
            End If
            year = FYStartDate.Year
            FYStartDate.AddMinutes(-1)
            ' mPostingStart takes the fiscal start, and the month ranges below are built from it.
            mPostingStart = FYStartDate

            Dim dtMonth As Date = mPostingStart
            mARDateRanges = New ArrayList
            For i = 0 To 11
                Dim dro As New DateRangeObject(dtMonth, dtMonth.AddMonths(1).AddDays(-1))
                mARDateRanges.Add(dro)
                dtMonth = dtMonth.AddMonths(1)
            Next

            'Add the starting balances 
            sSQL = "SELECT a.AccountNumber, a.AccountID, at.AccountType FROM Accounts a INNER JOIN AccountTypes at ON at.AccountTypeID = a.AccountTypeID WHERE a.IsDeleted = 0 AND a.ClientID = " & xNullFunctions.iNull(Me.ClientID, 1, True)
            ' Unlike the budget variance branch, COA comes from a direct query that also returns
            ' AccountType and leaves out deleted accounts.
            If Not DT.SelectFill(sSQL, "COA", mDSBalances, erMsg) Then Return False

            'Get only cash accounts
            Dim alAllAccounts As New ArrayList
            For Each dr As DataRow In mDSBalances.Tables("COA").Rows
                Try
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= "130000" And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= "130499" Then
                        alAllAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    End If
                Catch ex As Exception

                End Try
            Next

            Dim dt1 As DataTable = New DataTable("NVP")
            dt1.Columns.Add("Name", GetType(String))
            dt1.Columns.Add("Value", GetType(Decimal))

            mDSBalances.Tables.Add(dt1)
            Dim drAdj As DataRow = Nothing
            Dim drEnd As DataRow = Nothing

            If alAllAccounts.Count > 0 Then
                drAdj = dt1.NewRow
                drAdj("Name") = "ActualStartingBalance"
                drAdj("Value") = 0.0F
                drEnd = dt1.NewRow
                drEnd("Name") = "BudgetStartingBalance"
                drEnd("Value") = 0.0F


                ' Same opening-balance totals as the budget variance branch, dated at this
                ' branch's fiscal start. As there, only the actual-balance call is checked for
                ' failure.
                For Each iAcct As Integer In alAllAccounts
                    sSQL = "EXEC [GetAccountBalanceByDate] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(FYStartDate, 1, True)
                    Dim decAdjAmount As Decimal = 0
                    If Not DT.SelectScalarObject(sSQL, decAdjAmount, "dec", erMsg) Then Return False
                    drAdj("Value") += xNullFunctions.decNull(decAdjAmount, 0, True)

                    sSQL = "EXEC [PriorYearEstBalance] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.iNull(FYStartDate.Year - 1, 1, True)
                    decAdjAmount = 0
                    DT.SelectScalarObject(sSQL, decAdjAmount, "dec", erMsg)
                    drEnd("Value") += xNullFunctions.decNull(decAdjAmount, 0, True)
                Next
                dt1.Rows.Add(drAdj)
                dt1.Rows.Add(drEnd)
                dt1.AcceptChanges()
            End If

            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(FYStartDate, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True)
            If Not DT.SelectFill(sSQL, "ytdBalances", Me.mDSBalances, erMsg) Then Return False


            ' Every month gets a Balances table. A month that ends by the posting end gets
            ' actuals; any later month gets the projected budget's figures for that month index,
            ' so all twelve tables share one name pattern.
            For Each dro As DateRangeObject In Me.mARDateRanges
                Dim idx As Integer = mARDateRanges.IndexOf(dro)

                If dro.PostingEnd <= mPostingEnd Then
                    sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(dro.PostingStart, 1, True) & "," & xNullFunctions.dNull(dro.PostingEnd, 1, True)
                    If Not DT.SelectFill(sSQL, "Balances" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False
                Else
                    ' Later months use mProjectedBudgetID, with the fiscal start's year and the
                    ' zero-based month index as both range bounds.
                    sSQL = "EXEC [LoadReportingAccountBudgetByRangeByID] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(year, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & _
                        xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(Me.mProjectedBudgetID, 1, True)
                    If Not DT.SelectFill(sSQL, "Balances" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False
                    'Reverse income account
                    For Each drx As DataRow In Me.mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dro).ToString).Select("AccountType = 'Income'")
                        ' Projected rows whose AccountType is Income have their Balance negated.
                        ' The Select needs an AccountType column in the returned table. Example: a
                        ' projected income Balance of 500 becomes -500; actual months are not
                        ' changed.
                        drx("Balance") = xNullFunctions.decNull(drx("Balance"), 0, True) * -1
                    Next
                End If

                ' Budgeted figures for each month come from mCurrentBudgetID. This call passes no
                ' year, only the month index twice and the budget ID.
                sSQL = "EXEC [PELRAVELLoadReportingAccountBudgetedByRange] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(Me.mCurrentBudgetID, 1, True)
                If Not DT.SelectFill(sSQL, "Budgeted" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False

            Next
        ElseIf mReportID = ReportTypes.rptPELRAVELOpCapBudgetVariance Then
            ' Operating/capital budget variance: annual budget tables for the current and prior
            ' years, year-to-date actuals, and the projected rest of the current budget. This
            ' branch builds no month ranges and leaves mPostingStart as the constructor set it.
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False
            'Get FY Dates 
            Dim year As Integer = mPostingEnd.Year
            Dim month As Integer = mPostingEnd.Month
            'If months start > month end month
            If mFYMonth > mPostingEnd.Month Then
                ' Same fiscal-year rule as the budget variance branch. Here year feeds only the
                ' start date of the year-to-date range.
                year = mPostingEnd.Year - 1
            End If
            'Get budget data
            Dim alParams As New ArrayList
            ' RPT_LoadAnnualBudget takes a single OLE DB input parameter named @BudgetID. The
            ' ArrayList is copied into an OleDbParameter array for the stored-procedure call.
            alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.mCurrentBudgetID, "@BudgetID", ParameterDirection.Input, 0))
            Dim myParams() As OleDb.OleDbParameter = alParams.ToArray(GetType(OleDb.OleDbParameter))
            If Not DT.ExecuteSPFill("[RPT_LoadAnnualBudget]", myParams, "AnnualBudget", Me.mDSBalances, erMsg) Then Return False
            ' Falls back to the current calendar year when AnnualBudget has no rows. Otherwise the
            ' Year of the first row wins, and the loop exits after reading it.
            Dim iYear As Integer = Date.Today.Year

            For Each drTemp As DataRow In mDSBalances.Tables("AnnualBudget").Rows
                iYear = xNullFunctions.iNull(drTemp("Year"), 0, True)
                Exit For
            Next

            ' The prior budget is looked up by client and iYear minus one. Among that year's
            ' non-deleted budgets, the one with the highest Approved value sorts first and is
            ' taken.
            Dim iPriorYear = iYear - 1
            sSQL = "SELECT TOP 1 BudgetID FROM Budgets WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True) & " AND Year = " & xNullFunctions.iNull(iPriorYear, 1, True) & " AND IsDeleted = 0 ORDER BY Approved DESC"
            Dim iPriorBudgetID As Integer = 0
            If Not DT.SelectScalarInteger(sSQL, iPriorBudgetID, erMsg) Then Return False

            'These two routines should run the MeetingQuery Report without the current year's results to give us the YTD Actual Amounts ytdBalances table 
            Dim alPriorYearParams As New ArrayList
            alPriorYearParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iPriorBudgetID, "@BudgetID", ParameterDirection.Input, 0))

            Dim myPriorYearParams() As OleDb.OleDbParameter = alPriorYearParams.ToArray(GetType(OleDb.OleDbParameter))
            ' PriorBudget holds the prior year's budget, loaded through the same procedure and
            ' parameter shape as AnnualBudget.
            If Not DT.ExecuteSPFill("[RPT_LoadAnnualBudget]", myPriorYearParams, "PriorBudget", Me.mDSBalances, erMsg) Then Return False

            'Get ytd balances 
            Dim dtStartDate As Date = New Date(year, mFYMonth, 1, 0, 0, 0)
            ' Year-to-date actuals run from day 1 of the fiscal start month at midnight to the
            ' posting end, and are stored as Balances.
            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(dtStartDate, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True)
            If Not DT.SelectFill(sSQL, "Balances", Me.mDSBalances, erMsg) Then Return False

            ' iProjectedStart ends as the one-based budget month that follows the posting end
            ' month. The While loop always stops within eleven steps, because adding months cycles
            ' through all twelve month numbers.
            Dim iProjectedStart = 1
            Dim projdtStart As Date = dtStartDate
            ' This counts the months elapsed in the fiscal year up to the posting end month. With
            ' fiscal start month 1 and posting end month 3, the loop steps to March and
            ' iProjectedStart becomes 4. With start month 7 and end month 3, the result is 10.
            ' A posting end in the last fiscal month gives 13.
            While projdtStart.Month <> mPostingEnd.Month
                projdtStart = projdtStart.AddMonths(1)
                iProjectedStart += 1
            End While
            iProjectedStart += 1

            'Now get projected balances ending the year 
            sSQL = "EXEC [LoadReportingAccountBudgetByRangeByID] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iYear, 1, True) & "," & xNullFunctions.iNull(iProjectedStart, 1, True) & "," & xNullFunctions.iNull(12, 1, True) & "," & xNullFunctions.iNull(mCurrentBudgetID, 1, True)
            ' Projected covers budget months iProjectedStart through 12 of mCurrentBudgetID for
            ' iYear. When the posting end falls in the last fiscal month, iProjectedStart is 13,
            ' which lies past 12.
            If Not DT.SelectFill(sSQL, "Projected", Me.mDSBalances, erMsg) Then Return False

            'Build an nvpTable 
            Dim nvpDT As DataTable = New DataTable("NVP")
            ' Here NVP carries CurrentYear and PriorYear, the years of the two budget tables,
            ' stored in the Decimal Value column.
            nvpDT.Columns.Add("Name", GetType(String))
            nvpDT.Columns.Add("Value", GetType(Decimal))
            mDSBalances.Tables.Add(nvpDT)

            Dim drnvp As DataRow = mDSBalances.Tables("NVP").NewRow
            drnvp("Name") = "CurrentYear"
            drnvp("Value") = iYear
            nvpDT.Rows.Add(drnvp)

            drnvp = mDSBalances.Tables("NVP").NewRow
            drnvp("Name") = "PriorYear"
            drnvp("Value") = iPriorYear
            nvpDT.Rows.Add(drnvp)

            nvpDT.AcceptChanges()


        ElseIf mReportID = ReportTypes.rptPELRAVELBudgetBalanceCCSumSU Then
            ' Budget balance summary: budgeted figures per month and a budget starting balance
            ' only. This branch loads no actual balance tables.
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False



            'Get FY Dates 
            Dim year As Integer = mPostingEnd.Year
            Dim month As Integer = mPostingEnd.Month

            'If months start > month end month
            If mFYMonth > mPostingEnd.Month Then
                year = mPostingEnd.Year - 1
            End If

            Dim FYStartDate As New Date(year, mFYMonth, 1, 0, 0, 0)
            FYStartDate.AddMinutes(-1)
            mPostingStart = FYStartDate

            Dim dtMonth As Date = mPostingStart
            mARDateRanges = New ArrayList
            For i = 0 To 11
                Dim dro As New DateRangeObject(dtMonth, dtMonth.AddMonths(1).AddDays(-1))
                mARDateRanges.Add(dro)
                dtMonth = dtMonth.AddMonths(1)
            Next

            'Add the starting balances 
            sSQL = "SELECT a.AccountNumber, a.AccountID, at.AccountType FROM Accounts a INNER JOIN AccountTypes at ON at.AccountTypeID = a.AccountTypeID WHERE a.IsDeleted = 0 AND a.ClientID = " & xNullFunctions.iNull(Me.ClientID, 1, True)
            If Not DT.SelectFill(sSQL, "COA", mDSBalances, erMsg) Then Return False

            'Get only cash accounts
            Dim alAllAccounts As New ArrayList
            For Each dr As DataRow In mDSBalances.Tables("COA").Rows
                Try
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= "130000" And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= "130499" Then
                        alAllAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    End If
                Catch ex As Exception

                End Try
            Next

            Dim dt1 As DataTable = New DataTable("NVP")
            dt1.Columns.Add("Name", GetType(String))
            dt1.Columns.Add("Value", GetType(Decimal))

            ' NVP gets only BudgetStartingBalance in this branch, and only when a qualifying
            ' account exists.
            mDSBalances.Tables.Add(dt1)
            Dim drEnd As DataRow = Nothing

            If alAllAccounts.Count > 0 Then
                drEnd = dt1.NewRow
                drEnd("Name") = "BudgetStartingBalance"
                drEnd("Value") = 0.0F

                Dim dtYtdEndDate As Date = FYStartDate.AddDays(-1)
                dtYtdEndDate = New Date(dtYtdEndDate.Year, dtYtdEndDate.Month, dtYtdEndDate.Day, 23, 59, 59)
                Dim dtStartDate As New Date(2000, 1, 1)
                Dim dtEndDate As New Date(2000, 1, 1)
                For Each dro As DateRangeObject In mARDateRanges
                    If dro.PostingEnd.AddYears(-1) < Date.Today Then
                        dtYtdEndDate = dro.PostingEnd.AddYears(-1)
                    Else
                        If dtStartDate = New Date(2000, 1, 1) Then
                            dtStartDate = dro.PostingStart.AddYears(-1)
                            Dim iRangeIndex As Integer = mARDateRanges.IndexOf(dro) + 1
                        End If
                        dtEndDate = dro.PostingEnd.AddYears(-1)
                    End If
                Next

                Dim decTotal As Decimal = 0
                ' BudgetStartingBalance sums PriorYearEstBalancePartial for each qualifying
                ' account, for the year before the fiscal start's year, with 0 as the fourth
                ' argument. Unlike the other starting-balance loops, a failure here ends the
                ' method with False.
                For Each iAcct As Integer In alAllAccounts
                    Dim decAdjAmount As Decimal = 0
                    decAdjAmount = 0
                    sSQL = "EXEC [PriorYearEstBalancePartial] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.iNull(FYStartDate.Year - 1, 1, True) & ", " & xNullFunctions.iNull(0, 1, True)
                    If Not DT.SelectScalarObject(sSQL, decAdjAmount, "dec", erMsg) Then Return False
                    decTotal += decAdjAmount
                    drEnd("Value") += xNullFunctions.decNull(decAdjAmount, 0, True)
                Next
                ' The row is set to decTotal, the running sum kept alongside the row's own
                ' accumulation.
                drEnd("Value") = decTotal
                dt1.Rows.Add(drEnd)
                dt1.AcceptChanges()
            End If

            ' Budgeted0 to Budgeted11 come from mCurrentBudgetID, one month index per table, with
            ' year as the fiscal start's year.
            For Each dro As DateRangeObject In Me.mARDateRanges
                Dim idx As Integer = mARDateRanges.IndexOf(dro)
                sSQL = "EXEC [LoadReportingAccountBudgetedByRangeByBudgetID] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(year, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & ", " & xNullFunctions.iNull(Me.mCurrentBudgetID, 1, True)
                If Not DT.SelectFill(sSQL, "Budgeted" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False
            Next
        ElseIf mReportID = ReportTypes.rptPELRAVELMonthlyFlBud Then
            'Get Accounts
            sSQL = "SELECT AccountNumber, AccountID FROM Accounts WHERE ISNULL(IsDeleted, 0) = 0 AND ClientID = " & xNullFunctions.iNull(Me.ClientID, 1, True)
            'Get ordered list of Accounts 
            sSQL = "EXEC GetReportCOA " & xNullFunctions.iNull(Me.ClientID, 1, True)
            ' Monthly flow: operating and reserve balances at the constructor's start and end
            ' dates, plus the activity between them. GetReportCOA supplies COA; mFYMonth and the
            ' month ranges play no part.
            If Not DT.SelectFill(sSQL, "COA", mDSBalances, erMsg) Then Return False

            '-- To capture operating activity from selected months, filter transactions by what is in "CaliberCashflowByMonthOperating"
            '-- for above the line, and "CaliberCashflowByMonthCapital" for below the line. 
            '-- Ending operating balance for a selected month = what is in the BegBalOperation + what is in CaliberCashflowByMonthOperating
            '-- Ending capital balance for a selected month = what is in the BegBalCapital + what is in CaliberCashflowByMonthCapital
            Dim alOpAccounts As New ArrayList
            Dim alCapAccounts As New ArrayList
            ' Accounts 130000 to 130499 feed the operating totals and 140000 to 140499 the reserve
            ' totals. Contains stops an ID from being counted twice when COA lists it more than
            ' once. Rows that throw on conversion are skipped.
            For Each dr As DataRow In mDSBalances.Tables("COA").Rows
                Try
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= 130000 And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= 130499 Then
                        If Not alOpAccounts.Contains(xNullFunctions.iNull(dr("AccountID"), 0, True)) Then
                            alOpAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                        End If
                    End If
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= 140000 And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= 140499 Then
                        If Not alCapAccounts.Contains(xNullFunctions.iNull(dr("AccountID"), 0, True)) Then
                            alCapAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                        End If
                    End If
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) = "130000" Then
                        Dim misiOpID As Integer = xNullFunctions.iNull(dr("AccountID"), 0, True)
                    ElseIf xNullFunctions.iNull(dr("AccountNumber"), 0, True) = "140000" Then
                        Dim misiCapID As Integer = xNullFunctions.iNull(dr("AccountID"), 0, True)
                    End If
                Catch ex As Exception

                End Try
            Next

            ' COA is removed once the ID lists are built, so this report's DataSet holds only NVP
            ' and Balances.
            mDSBalances.Tables.Remove("COA")

            Dim dt1 As DataTable = New DataTable("NVP")
            dt1.Columns.Add("Name", GetType(String))
            dt1.Columns.Add("Value", GetType(Decimal))

            mDSBalances.Tables.Add(dt1)

            ' Row order is fixed: 0 OperatingBeginBalance, 1 ReserveBeginBalance, 2
            ' OperatingEndBalance, 3 ReserveEndBalance. The loops below address rows by these
            ' positions, so inserting a row ahead of them would shift every total.
            Dim drnvp As DataRow
            drnvp = dt1.NewRow
            drnvp("Name") = "OperatingBeginBalance"
            drnvp("Value") = 0.0F
            dt1.Rows.Add(drnvp)

            drnvp = dt1.NewRow
            drnvp("Name") = "ReserveBeginBalance"
            drnvp("Value") = 0.0F
            dt1.Rows.Add(drnvp)

            drnvp = dt1.NewRow
            drnvp("Name") = "OperatingEndBalance"
            drnvp("Value") = 0.0F
            dt1.Rows.Add(drnvp)

            drnvp = dt1.NewRow
            drnvp("Name") = "ReserveEndBalance"
            drnvp("Value") = 0.0F
            dt1.Rows.Add(drnvp)

            Dim decAdjAmount As Decimal = 0
            ' For each operating account, adds its balance at mPostingStart to row 0 and at
            ' mPostingEnd to row 2. Example: accounts holding 300 and 700 at the start give an
            ' OperatingBeginBalance of 1,000.
            For Each iAcct As Integer In alOpAccounts
                decAdjAmount = 0
                sSQL = "EXEC [GetAccountBalanceByDate] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(Me.mPostingStart, 1, True)
                If Not DT.SelectScalarObject(sSQL, decAdjAmount, "dec", erMsg) Then Return False
                dt1.Rows(0)("Value") += decAdjAmount
                sSQL = "EXEC [GetAccountBalanceByDate] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(Me.mPostingEnd, 1, True)
                decAdjAmount = 0
                If Not DT.SelectScalarObject(sSQL, decAdjAmount, "dec", erMsg) Then Return False
                dt1.Rows(2)("Value") += decAdjAmount
            Next

            ' Reserve accounts fill rows 1 and 3 the same way. With no accounts in either range,
            ' the four rows stay at zero.
            For Each iAcct As Integer In alCapAccounts
                sSQL = "EXEC [GetAccountBalanceByDate] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(Me.mPostingStart, 1, True)
                decAdjAmount = 0
                If Not DT.SelectScalarObject(sSQL, decAdjAmount, "dec", erMsg) Then Return False
                dt1.Rows(1)("Value") += decAdjAmount
                sSQL = "EXEC [GetAccountBalanceByDate] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(Me.mPostingEnd, 1, True)
                decAdjAmount = 0
                If Not DT.SelectScalarObject(sSQL, decAdjAmount, "dec", erMsg) Then Return False
                dt1.Rows(3)("Value") += decAdjAmount
            Next

            'Get balances from between dates
            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(Me.mPostingStart, 1, True) & "," & xNullFunctions.dNull(Me.mPostingEnd, 1, True)
            ' Balances covers activity from mPostingStart to mPostingEnd, the caller's own window,
            ' because this branch never moves either date.
            If Not DT.SelectFill(sSQL, "Balances", mDSBalances, erMsg) Then Return False


        ElseIf mReportID = ReportTypes.rptPELRAVELBudgetVarianceCC Then
            ' Budget variance by cost center: the budget variance flow, with starting balances
            ' split per cost center and CC procedures for actuals and budgets.
            sSQL = "SELECT [FYStartMonth] FROM [Clients] WHERE [ClientID] = " & xNullFunctions.iNull(Me.ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False

            'Get FY Dates 
            Dim year As Integer = mPostingEnd.Year
            Dim month As Integer = mPostingEnd.Month

            'If months start > month end month
            If mFYMonth > mPostingEnd.Month Then
                year = mPostingEnd.Year - 1
            End If

            Dim FYStartDate As New Date(year, mFYMonth, 1, 0, 0, 0)
            mPostingStart = FYStartDate

            Dim dtMonth As Date = mPostingStart
            mARDateRanges = New ArrayList
            For i = 0 To 11
                Dim dro As New DateRangeObject(dtMonth, dtMonth.AddMonths(1).AddDays(-1))
                mARDateRanges.Add(dro)
                dtMonth = dtMonth.AddMonths(1)
            Next

            'Add the starting balances 
            sSQL = "EXEC [GetBudgetReportAccountList] " & xNullFunctions.iNull(Me.ClientID, 1, True)
            If Not DT.SelectFill(sSQL, "COA", mDSBalances, erMsg) Then Return False

            'Get only cash accounts
            Dim alAllAccounts As New ArrayList
            For Each dr As DataRow In mDSBalances.Tables("COA").Rows
                Try
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= "130000" And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= "130499" Then
                        alAllAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    End If
                Catch ex As Exception

                End Try
            Next

            Dim dt1 As DataTable = New DataTable("NVP")
            dt1.Columns.Add("Name", GetType(String))
            dt1.Columns.Add("Value", GetType(Decimal))
            ' CCID ties each NVP row to a cost center. At most one ActualStartingBalance row and
            ' one BudgetStartingBalance row exist per cost center found in the results.
            dt1.Columns.Add("CCID", GetType(Integer))
            mDSBalances.Tables.Add(dt1)

            If alAllAccounts.Count > 0 Then
                For Each iAcct As Integer In alAllAccounts
                    sSQL = "EXEC [GetAccountBalanceByDateCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(FYStartDate, 1, True)
                    Dim ds1 As New DataSet
                    ' Each account's results land in a fresh DataSet, so AccountBal never holds
                    ' rows from an earlier account.
                    If Not DT.SelectFill(sSQL, "AccountBal", ds1, erMsg) Then Return False
                    ' Merges each returned cost-center row into NVP. An existing
                    ' ActualStartingBalance row with that CCID gets the Amount added; otherwise a
                    ' new row starts at it. Example: account A gives 100 for cost center 5 and
                    ' account B gives 40, leaving one row for cost center 5 with 140.
                    For Each dr As DataRow In ds1.Tables("AccountBal").Rows
                        Dim foundit As Boolean = False
                        For Each drB As DataRow In dt1.Select("CCID = " & xNullFunctions.iNull(dr("CostCenterID"), 1, True) & " AND Name = 'ActualStartingBalance'")
                            foundit = True
                            drB("Value") += xNullFunctions.decNull(dr("Amount"), 0, True)
                        Next
                        If Not foundit Then
                            Dim newRow As DataRow = dt1.NewRow
                            newRow("Name") = "ActualStartingBalance"
                            newRow("Value") = xNullFunctions.decNull(dr("Amount"), 0, True)
                            newRow("CCID") = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                            dt1.Rows.Add(newRow)
                        End If
                    Next
                    sSQL = "EXEC [PriorYearEstBalanceCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.iNull(FYStartDate.Year - 1, 1, True)
                    ' A new DataSet again, so the prior-year estimates do not mix with the actual
                    ' rows just read.
                    ds1 = New DataSet
                    If Not DT.SelectFill(sSQL, "AccountBal", ds1, erMsg) Then Return False
                    ' Same merge for BudgetStartingBalance, keyed by both CCID and Name so the two
                    ' kinds of row stay apart.
                    For Each dr As DataRow In ds1.Tables("AccountBal").Rows
                        Dim foundit As Boolean = False
                        For Each drB As DataRow In dt1.Select("CCID = " & xNullFunctions.iNull(dr("CostCenterID"), 1, True) & " AND Name = 'BudgetStartingBalance'")
                            foundit = True
                            drB("Value") += xNullFunctions.decNull(dr("Amount"), 0, True)
                        Next
                        If Not foundit Then
                            Dim newRow As DataRow = dt1.NewRow
                            newRow("Name") = "BudgetStartingBalance"
                            newRow("Value") = xNullFunctions.decNull(dr("Amount"), 0, True)
                            newRow("CCID") = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                            dt1.Rows.Add(newRow)
                        End If
                    Next
                Next
                dt1.AcceptChanges()
            End If

            ' ytdBalances, Balances and Budgeted all use the CC procedures. Budgeted still covers
            ' all twelve months, while Balances stops at the posting end as in the non-CC branch.
            sSQL = "EXEC [PELRAVELLoadReportingAccountBalancesByRangeCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(FYStartDate, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True)
            If Not DT.SelectFill(sSQL, "ytdBalances", Me.mDSBalances, erMsg) Then Return False


            For Each dro As DateRangeObject In Me.mARDateRanges

                If dro.PostingEnd <= mPostingEnd Then
                    sSQL = "EXEC [PELRAVELLoadReportingAccountBalancesByRangeCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(dro.PostingStart, 1, True) & "," & xNullFunctions.dNull(dro.PostingEnd, 1, True)
                    If Not DT.SelectFill(sSQL, "Balances" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False
                End If

                Dim idx As Integer = mARDateRanges.IndexOf(dro)
                sSQL = "EXEC [PELRAVELLoadReportingAccountBudgetedByRangeCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(year, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(idx, 1, True)
                If Not DT.SelectFill(sSQL, "Budgeted" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False

            Next

            ' CostCenters is added last. A failure there returns False after all the balance
            ' tables have been loaded.
            If Not GetCostCenters(Me.mDSBalances, erMsg) Then Return False
        ElseIf mReportID = ReportTypes.rptPELRAVELForecastVarianceCC Then
            ' Forecast variance by cost center: the forecast flow, with starting balances split
            ' per cost center and CC procedures throughout.
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False
            'Get FY Dates 
            Dim year As Integer = mPostingEnd.Year
            Dim month As Integer = mPostingEnd.Month
            'If months start > month end month

            Dim FYStartDate As Date = New Date(year, mFYMonth, 1, 0, 0, 0)
            ' Same fiscal-start rule as the forecast variance report; year then follows the
            ' fiscal start's year.
            If FYStartDate >= mPostingEnd Then
                FYStartDate = FYStartDate.AddYears(-1)
            End If
            year = FYStartDate.Year
            FYStartDate.AddMinutes(-1)
            mPostingStart = FYStartDate

            Dim dtMonth As Date = mPostingStart
            mARDateRanges = New ArrayList
            For i = 0 To 11
                Dim dro As New DateRangeObject(dtMonth, dtMonth.AddMonths(1).AddDays(-1))
                mARDateRanges.Add(dro)
                dtMonth = dtMonth.AddMonths(1)
            Next

            'Add the starting balances 
            sSQL = "SELECT a.AccountNumber, a.AccountID, at.AccountType FROM Accounts a INNER JOIN AccountTypes at ON at.AccountTypeID = a.AccountTypeID WHERE a.IsDeleted = 0 AND a.ClientID = " & xNullFunctions.iNull(Me.ClientID, 1, True)
            If Not DT.SelectFill(sSQL, "COA", mDSBalances, erMsg) Then Return False

            'Get only cash accounts
            Dim alAllAccounts As New ArrayList
            For Each dr As DataRow In mDSBalances.Tables("COA").Rows
                Try
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= "130000" And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= "130499" Then
                        alAllAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    End If
                Catch ex As Exception

                End Try
            Next

            Dim dt1 As DataTable = New DataTable("NVP")
            dt1.Columns.Add("Name", GetType(String))
            dt1.Columns.Add("Value", GetType(Decimal))
            dt1.Columns.Add("CCID", GetType(Integer))
            mDSBalances.Tables.Add(dt1)

            If alAllAccounts.Count > 0 Then
                For Each iAcct As Integer In alAllAccounts
                    sSQL = "EXEC [GetAccountBalanceByDateCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(FYStartDate, 1, True)
                    Dim ds1 As New DataSet
                    If Not DT.SelectFill(sSQL, "AccountBal", ds1, erMsg) Then Return False
                    ' Only rows with a non-zero Amount are merged, so a cost center whose amounts
                    ' are all zero gets no ActualStartingBalance row. The prior-year merge below
                    ' filters the same way.
                    For Each dr As DataRow In ds1.Tables("AccountBal").Select("Amount <> 0")
                        Dim foundit As Boolean = False
                        For Each drB As DataRow In dt1.Select("CCID = " & xNullFunctions.iNull(dr("CostCenterID"), 1, True) & " AND Name = 'ActualStartingBalance'")
                            foundit = True
                            drB("Value") += xNullFunctions.decNull(dr("Amount"), 0, True)
                        Next
                        If Not foundit Then
                            Dim newRow As DataRow = dt1.NewRow
                            newRow("Name") = "ActualStartingBalance"
                            newRow("Value") = xNullFunctions.decNull(dr("Amount"), 0, True)
                            newRow("CCID") = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                            dt1.Rows.Add(newRow)
                        End If
                    Next
                    ds1 = New DataSet
                    sSQL = "EXEC [PriorYearEstBalanceCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.iNull(FYStartDate.Year - 1, 1, True)
                    If Not DT.SelectFill(sSQL, "AccountBal", ds1, erMsg) Then Return False
                    For Each dr As DataRow In ds1.Tables("AccountBal").Select("Amount <> 0")
                        Dim foundit As Boolean = False
                        For Each drB As DataRow In dt1.Select("CCID = " & xNullFunctions.iNull(dr("CostCenterID"), 1, True) & " AND Name = 'BudgetStartingBalance'")
                            foundit = True
                            drB("Value") += xNullFunctions.decNull(dr("Amount"), 0, True)
                        Next
                        If Not foundit Then
                            Dim newRow As DataRow = dt1.NewRow
                            newRow("Name") = "BudgetStartingBalance"
                            newRow("Value") = xNullFunctions.decNull(dr("Amount"), 0, True)
                            newRow("CCID") = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                            dt1.Rows.Add(newRow)
                        End If
                    Next
                Next
                dt1.AcceptChanges()
            End If


            sSQL = "EXEC [PELRAVELLoadReportingAccountBalancesByRangeCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(FYStartDate, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True)
            If Not DT.SelectFill(sSQL, "ytdBalances", Me.mDSBalances, erMsg) Then Return False
            ' Months that end by the posting end get actual CC balances. Later months get
            ' mProjectedBudgetID's figures with income balances negated, as in the forecast
            ' branch.
            For Each dro As DateRangeObject In Me.mARDateRanges
                Dim idx As Integer = mARDateRanges.IndexOf(dro)

                If dro.PostingEnd <= mPostingEnd Then
                    sSQL = "EXEC [PELRAVELLoadReportingAccountBalancesByRangeCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(dro.PostingStart, 1, True) & "," & xNullFunctions.dNull(dro.PostingEnd, 1, True)
                    If Not DT.SelectFill(sSQL, "Balances" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False
                Else
                    sSQL = "EXEC [PELRAVELLoadReportingAccountBudgetByRangeByIDCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(year, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(Me.mProjectedBudgetID, 1, True)
                    If Not DT.SelectFill(sSQL, "Balances" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False

                    'Reverse income account
                    For Each drx As DataRow In Me.mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dro).ToString).Select("AccountType = 'Income'")
                        drx("Balance") = xNullFunctions.decNull(drx("Balance"), 0, True) * -1
                    Next
                End If

                ' Budgeted tables pass the fiscal start's year, the month index twice and
                ' mCurrentBudgetID.
                sSQL = "EXEC [PELRAVELLoadReportingAccountBudgetedByRangeByBudgetIDCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(year, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(Me.mCurrentBudgetID, 1, True)
                If Not DT.SelectFill(sSQL, "Budgeted" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False
            Next
            ' CostCenters is loaded at the end, after the twelve monthly pairs.
            If Not GetCostCenters(Me.mDSBalances, erMsg) Then Return False
        ElseIf mReportID = ReportTypes.rptPELRAVELOpCapBudgetVarianceCC Then
            ' Operating/capital budget variance by cost center: budget starting balances and
            ' monthly budgeted figures only. No actual balance tables are loaded.
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False
            'Get FY Dates 
            Dim year As Integer = mPostingEnd.Year
            Dim month As Integer = mPostingEnd.Month
            'If months start > month end month
            If mFYMonth > mPostingEnd.Month Then
                year = mPostingEnd.Year - 1
            End If

            Dim FYStartDate As Date = New Date(year, mFYMonth, 1, 0, 0, 0)
            FYStartDate.AddMinutes(-1)
            mPostingStart = FYStartDate

            Dim dtMonth As Date = mPostingStart
            mARDateRanges = New ArrayList
            For i = 0 To 11
                Dim dro As New DateRangeObject(dtMonth, dtMonth.AddMonths(1).AddDays(-1))
                mARDateRanges.Add(dro)
                dtMonth = dtMonth.AddMonths(1)
            Next

            'Add the starting balances 
            sSQL = "SELECT a.AccountNumber, a.AccountID, at.AccountType FROM Accounts a INNER JOIN AccountTypes at ON at.AccountTypeID = a.AccountTypeID WHERE a.IsDeleted = 0 AND a.ClientID = " & xNullFunctions.iNull(Me.ClientID, 1, True)
            If Not DT.SelectFill(sSQL, "COA", mDSBalances, erMsg) Then Return False

            'Get only cash accounts
            Dim alAllAccounts As New ArrayList
            For Each dr As DataRow In mDSBalances.Tables("COA").Rows
                Try
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= "130000" And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= "130499" Then
                        alAllAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    End If
                Catch ex As Exception

                End Try
            Next

            Dim dt1 As DataTable = New DataTable("NVP")
            dt1.Columns.Add("Name", GetType(String))
            dt1.Columns.Add("Value", GetType(Decimal))
            ' CCID is a Decimal column in this branch. It stores -1 or the cost-center IDs
            ' assigned below.
            dt1.Columns.Add("CCID", GetType(Decimal))
            mDSBalances.Tables.Add(dt1)

            If alAllAccounts.Count > 0 Then
                'Use prior year balance
                Dim dtYtdEndDate As Date = FYStartDate.AddDays(-1)
                dtYtdEndDate = New Date(dtYtdEndDate.Year, dtYtdEndDate.Month, dtYtdEndDate.Day, 23, 59, 59)
                Dim dtStartDate As New Date(2000, 1, 1)
                Dim dtEndDate As New Date(2000, 1, 1)
                For Each dro As DateRangeObject In mARDateRanges
                    If dro.PostingEnd.AddYears(-1) < Date.Today Then
                        dtYtdEndDate = dro.PostingEnd.AddYears(-1)
                    Else
                        If dtStartDate = New Date(2000, 1, 1) Then
                            dtStartDate = dro.PostingStart.AddYears(-1)
                            Dim iRangeIndex As Integer = mARDateRanges.IndexOf(dro) + 1
                        End If
                        dtEndDate = dro.PostingEnd.AddYears(-1)
                    End If
                Next


                Dim decAdjAmount As Decimal = 0

                ' CostCenters is loaded here, and only when qualifying accounts exist. It decides
                ' the path below and stays in the returned DataSet.
                If Not GetCostCenters(Me.mDSBalances, erMsg) Then Return False
                ' With no cost centers, a single BudgetStartingBalance row with CCID -1 holds the
                ' total of PriorYearEstBalancePartialCC over all qualifying accounts.
                If mDSBalances.Tables("CostCenters").Rows.Count = 0 Then
                    Dim newRow As DataRow = dt1.NewRow
                    newRow("Name") = "BudgetStartingBalance"
                    newRow("Value") = 0.0F
                    newRow("CCID") = -1

                    decAdjAmount = 0
                    For Each iAcct As Integer In alAllAccounts
                        Dim decAcctAmount As Decimal = 0
                        decAcctAmount = 0
                        sSQL = "EXEC [PriorYearEstBalancePartialCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.iNull(FYStartDate.Year - 1, 1, True) & ", " & xNullFunctions.iNull(0, 1, True)
                        If Not DT.SelectScalarObject(sSQL, decAcctAmount, "dec", erMsg) Then Return False
                        decAdjAmount += decAcctAmount
                    Next
                    newRow("Value") = decAdjAmount
                    dt1.Rows.Add(newRow)
                Else
                    ' Cost center 0 is always listed first, then each distinct CostCenterID.
                    ' Contains drops duplicates, so a 0 in the table is not added twice.
                    Dim alCostCenters As New ArrayList
                    alCostCenters.Add(0)
                    For Each dr As DataRow In mDSBalances.Tables("CostCenters").Rows
                        If Not alCostCenters.Contains(xNullFunctions.iNull(dr("CostCenterID"), 0, True)) Then
                            alCostCenters.Add(xNullFunctions.iNull(dr("CostCenterID"), 0, True))
                        End If
                    Next
                    Dim dsStart As New DataSet
                    ' Each account's by-cost-center estimates are requested under the table name
                    ' dec in dsStart. The sums below filter that table by AccountID and
                    ' CostCenterID.
                    For Each iAcct As Integer In alAllAccounts
                        sSQL = "EXEC [PriorYearEstBalancePartialByCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.iNull(FYStartDate.Year - 1, 1, True) & ", " & xNullFunctions.iNull(0, 1, True)
                        If Not DT.SelectFill(sSQL, "dec", dsStart, erMsg) Then Return False
                    Next
                    ' Adds one BudgetStartingBalance row for every listed cost center, including
                    ' 0, even when no amounts match; such a row holds 0. Example: cost center 3
                    ' with amounts 50 and 25 across two accounts gets 75.
                    For Each iCCID As Integer In alCostCenters
                        decAdjAmount = 0
                        Dim newRow As DataRow = dt1.NewRow
                        newRow("Name") = "BudgetStartingBalance"
                        newRow("Value") = 0.0F
                        newRow("CCID") = iCCID

                        For Each iAcct As Integer In alAllAccounts

                            For Each dr As DataRow In dsStart.Tables("dec").Select("AccountID = " & xNullFunctions.iNull(iAcct, 1, True) & " AND CostCenterID = " & xNullFunctions.iNull(iCCID, 1, True))
                                decAdjAmount += xNullFunctions.decNull(dr("Amount"), 0, True)
                            Next

                        Next
                        newRow("Value") = decAdjAmount
                        dt1.Rows.Add(newRow)
                    Next
                End If
                dt1.AcceptChanges()
            End If
            ' Budgeted0 to Budgeted11 come from the CC budget procedure with mCurrentBudgetID.
            ' These loads run even when no account qualified.
            For Each dro As DateRangeObject In Me.mARDateRanges
                Dim idx As Integer = mARDateRanges.IndexOf(dro)

                sSQL = "EXEC [PELRAVELLoadReportingAccountBudgetedByRangeByBudgetIDCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(year, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & "," & xNullFunctions.iNull(idx, 1, True) & ", " & xNullFunctions.iNull(Me.mCurrentBudgetID, 1, True)
                If Not DT.SelectFill(sSQL, "Budgeted" & mARDateRanges.IndexOf(dro).ToString, Me.mDSBalances, erMsg) Then Return False
            Next
        ElseIf mReportID = ReportTypes.rptPELRAVELOpCapBudgetVarianceCCSU Then
            'Get Accounts
            sSQL = "SELECT AccountNumber, AccountID FROM Accounts WHERE ISNULL(IsDeleted, 0) = 0 AND ClientID = " & xNullFunctions.iNull(Me.ClientID, 1, True)
            'Get ordered list of Accounts 
            sSQL = "EXEC GetReportCOA " & xNullFunctions.iNull(Me.ClientID, 1, True)
            ' Operating/capital summary by cost center: like the monthly flow but split by cost
            ' center, with NVP rows keyed by Name and CCID rather than by position.
            If Not DT.SelectFill(sSQL, "COA", mDSBalances, erMsg) Then Return False

            Dim alOpAccounts As New ArrayList
            Dim alCapAccounts As New ArrayList
            For Each dr As DataRow In mDSBalances.Tables("COA").Rows
                Try
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= 130000 And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= 130499 Then
                        If Not alOpAccounts.Contains(xNullFunctions.iNull(dr("AccountID"), 0, True)) Then
                            alOpAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                        End If
                    End If
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) >= 140000 And xNullFunctions.iNull(dr("AccountNumber"), 0, True) <= 140499 Then
                        If Not alCapAccounts.Contains(xNullFunctions.iNull(dr("AccountID"), 0, True)) Then
                            alCapAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                        End If
                    End If
                    If xNullFunctions.iNull(dr("AccountNumber"), 0, True) = "130000" Then
                        Dim misiOpID As Integer = xNullFunctions.iNull(dr("AccountID"), 0, True)
                    ElseIf xNullFunctions.iNull(dr("AccountNumber"), 0, True) = "140000" Then
                        Dim misiCapID As Integer = xNullFunctions.iNull(dr("AccountID"), 0, True)
                    End If
                Catch ex As Exception

                End Try
            Next

            mDSBalances.Tables.Remove("COA")

            Dim dt1 As DataTable = New DataTable("NVP")
            dt1.Columns.Add("Name", GetType(String))
            dt1.Columns.Add("Value", GetType(Decimal))
            dt1.Columns.Add("CCID", GetType(Integer))

            mDSBalances.Tables.Add(dt1)

            ' Operating begin balances merge only non-zero amounts. End balances and both reserve
            ' totals merge every returned row, so a cost center can have an end row without a
            ' begin row.
            For Each iAcct As Integer In alOpAccounts
                sSQL = "EXEC [GetAccountBalanceByDateCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(Me.mPostingStart, 1, True)
                Dim ds1 As New DataSet
                If Not DT.SelectFill(sSQL, "AccountBal", ds1, erMsg) Then Return False
                For Each dr As DataRow In ds1.Tables("AccountBal").Select("Amount <> 0")
                    Dim foundit As Boolean = False
                    For Each drB As DataRow In dt1.Select("CCID = " & xNullFunctions.iNull(dr("CostCenterID"), 1, True) & " AND Name = 'OperatingBeginBalance'")
                        foundit = True
                        drB("Value") += xNullFunctions.decNull(dr("Amount"), 0, True)
                    Next
                    If Not foundit Then
                        Dim newRow As DataRow = dt1.NewRow
                        newRow("Name") = "OperatingBeginBalance"
                        newRow("Value") = xNullFunctions.decNull(dr("Amount"), 0, True)
                        newRow("CCID") = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                        dt1.Rows.Add(newRow)
                    End If
                Next

                sSQL = "EXEC [GetAccountBalanceByDateCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(Me.mPostingEnd, 1, True)
                ds1 = New DataSet
                If Not DT.SelectFill(sSQL, "AccountBal", ds1, erMsg) Then Return False
                For Each dr As DataRow In ds1.Tables("AccountBal").Rows
                    Dim foundit As Boolean = False
                    For Each drB As DataRow In dt1.Select("CCID = " & xNullFunctions.iNull(dr("CostCenterID"), 1, True) & " AND Name = 'OperatingEndBalance'")
                        foundit = True
                        drB("Value") += xNullFunctions.decNull(dr("Amount"), 0, True)
                    Next
                    If Not foundit Then
                        Dim newRow As DataRow = dt1.NewRow
                        newRow("Name") = "OperatingEndBalance"
                        newRow("Value") = xNullFunctions.decNull(dr("Amount"), 0, True)
                        newRow("CCID") = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                        dt1.Rows.Add(newRow)
                    End If
                Next
            Next
            ' Reserve accounts fill ReserveBeginBalance and ReserveEndBalance the same way, each
            ' merged by CCID and Name.
            For Each iAcct As Integer In alCapAccounts
                sSQL = "EXEC [GetAccountBalanceByDateCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(Me.mPostingStart, 1, True)
                Dim ds1 As New DataSet
                If Not DT.SelectFill(sSQL, "AccountBal", ds1, erMsg) Then Return False
                For Each dr As DataRow In ds1.Tables("AccountBal").Rows
                    Dim foundit As Boolean = False
                    For Each drB As DataRow In dt1.Select("CCID = " & xNullFunctions.iNull(dr("CostCenterID"), 1, True) & " AND Name = 'ReserveBeginBalance'")
                        foundit = True
                        drB("Value") += xNullFunctions.decNull(dr("Amount"), 0, True)
                    Next
                    If Not foundit Then
                        Dim newRow As DataRow = dt1.NewRow
                        newRow("Name") = "ReserveBeginBalance"
                        newRow("Value") = xNullFunctions.decNull(dr("Amount"), 0, True)
                        newRow("CCID") = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                        dt1.Rows.Add(newRow)
                    End If

                Next

                sSQL = "EXEC [GetAccountBalanceByDateCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.iNull(iAcct, 1, True) & "," & xNullFunctions.dNull(Me.mPostingEnd, 1, True)
                ds1 = New DataSet
                If Not DT.SelectFill(sSQL, "AccountBal", ds1, erMsg) Then Return False
                For Each dr As DataRow In ds1.Tables("AccountBal").Rows
                    Dim foundit As Boolean = False
                    For Each drB As DataRow In dt1.Select("CCID = " & xNullFunctions.iNull(dr("CostCenterID"), 1, True) & " AND Name = 'ReserveEndBalance'")
                        foundit = True
                        drB("Value") += xNullFunctions.decNull(dr("Amount"), 0, True)
                    Next
                    If Not foundit Then
                        Dim newRow As DataRow = dt1.NewRow
                        newRow("Name") = "ReserveEndBalance"
                        newRow("Value") = xNullFunctions.decNull(dr("Amount"), 0, True)
                        newRow("CCID") = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                        dt1.Rows.Add(newRow)
                    End If
                Next
            Next
            ' AcceptChanges on the whole DataSet marks the NVP rows unchanged before Balances is
            ' added.
            mDSBalances.AcceptChanges()

            ' Balances covers the constructor's window through the CC procedure, and CostCenters
            ' follows.
            sSQL = "EXEC [PELRAVELLoadReportingAccountBalancesByRangeCC] " & xNullFunctions.iNull(Me.ClientID, 1, True) & "," & xNullFunctions.dNull(Me.mPostingStart, 1, True) & "," & xNullFunctions.dNull(Me.mPostingEnd, 1, True)
            If Not DT.SelectFill(sSQL, "Balances", Me.mDSBalances, erMsg) Then Return False


            If Not GetCostCenters(Me.mDSBalances, erMsg) Then Return False

        End If
        Return True
    End Function
    ''' <summary>
    ''' Loads the client's cost centers into a table named CostCenters in ds. Exceptions are caught
    ''' and turned into False, with the exception message in erMsg, so callers handle this helper
    ''' like the other data calls.
    ''' </summary>
    Private Function GetCostCenters(ByRef ds As DataSet, ByRef erMsg As String) As Boolean

        Try
            Dim sSQL As String = ""
            sSQL = "EXEC [LoadCostCenters] " & xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectFillDataset(sSQL, "CostCenters", ds, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the DataSet from the latest GenerateDataset call, or Nothing if it has not run.
    ''' DataSet is a reference type, so callers get the live object.
    ''' </summary>
    Public ReadOnly Property Dataset As DataSet
        Get
            Return mDSBalances
        End Get
    End Property

#End Region
#Region "ReportBase Implementation"
    ''' <summary>
    ''' Does no report work: the Try returns True at once, and the Finally logs the elapsed time
    ''' under Shared.Report Execution. Data for these reports comes from GenerateDataset, which this
    ''' method does not call.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The method is looked up by name with a ByRef String signature. Renaming it or changing
        ' its parameters makes GetMethod return Nothing for these logging calls.
        LoggingService.MethodTimeLogger.Enter(GetType(PELRAVELCustomReportDataGenerator).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(PELRAVELCustomReportDataGenerator).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(PELRAVELCustomReportDataGenerator).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Same shape as RunReport: it times and logs itself and returns True, without loading any
    ''' data.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(PELRAVELCustomReportDataGenerator).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(PELRAVELCustomReportDataGenerator).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(PELRAVELCustomReportDataGenerator).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
#End Region
#Region "DateObj"
    ''' <summary>
    ''' One reporting month, from midnight on its first day to 23:59:59 on its last day. Since the
    ''' end carries no fraction of a second, a time later within that last second falls after
    ''' PostingEnd.
    ''' </summary>
    Private Class DateRangeObject
        Private mStartDate As New Date
        Private mEndDate As New Date
        Public Sub New(ByVal dStartDate As Date, ByVal dEndDate As Date)
            ' Any time of day in the arguments is dropped; only year, month and day are kept.
            mStartDate = New Date(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
            mEndDate = New Date(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        End Sub
        Public ReadOnly Property PostingStart As Date
            Get
                Return mStartDate
            End Get
        End Property
        Public ReadOnly Property PostingEnd As Date
            Get
                Return mEndDate
            End Get
        End Property
        ''' <summary>
        ''' Month name taken from the start date alone, so the start month decides the name even
        ''' when the end falls in a later month.
        ''' </summary>
        Public ReadOnly Property DateRangeString As String
            Get
                Select Case mStartDate.Month
                    Case 1
                        Return "January"
                    Case 2
                        Return "February"
                    Case 3
                        Return "March"
                    Case 4
                        Return "April"
                    Case 5
                        Return "May"
                    Case 6
                        Return "June"
                    Case 7
                        Return "July"
                    Case 8
                        Return "August"
                    Case 9
                        Return "September"
                    Case 10
                        Return "October"
                    Case 11
                        Return "November"
                    Case 12
                        Return "December"
                    ' A valid Date's Month is always 1 to 12, so this branch is never reached.
                    Case Else
                        Return ""
                End Select
            End Get
        End Property
    End Class
#End Region
End Class
