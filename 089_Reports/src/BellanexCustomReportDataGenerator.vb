' Builds, for the Bellanex budget comparison report, a DataSet holding a client's chart of
' accounts plus actual and budgeted balances across one fiscal year. The constructor records the
' client, the title and a posting window widened to whole days. GenerateDataset must then be
' called to run the queries, and the Dataset property exposes the result. GenerateDataset replaces
' the posting start with the fiscal year start read from the database and splits that year into
' twelve monthly ranges. It loads one actual-balance table for each month that has closed by the
' posting end and one budget table for every month. RunReport and RunHTMLReport only time and log
' themselves, then return True.
Imports CaliberData.Data
Imports System.Web
Imports CommonClasses
Imports AlmeVo
Public Class BellanexCustomReportDataGenerator
    Inherits ReportBase
    ''' <summary>
    ''' Filled by GenerateDataset; stays Nothing until that method has run.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Fiscal year start month; the default 1 is replaced by the value read from the Clients table
    ''' in GenerateDataset.
    ''' </summary>
    Private mFYMonth As Integer = 1
    ''' <summary>
    ''' Set to midnight in the constructor, then overwritten with the fiscal year start by
    ''' GenerateDataset for the budget comparison.
    ''' </summary>
    Private mPostingStart As DateTime
    Private mPostingEnd As DateTime
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    Private mURD As UserReportDefinition = Nothing
    Private mARSummaryObjects As ArrayList
    ''' <summary>
    ''' Twelve WashDateRangeObject months in order; a range's position in this list names its
    ''' Balances and Budgeted tables.
    ''' </summary>
    Private mARDateRanges As ArrayList
    Private mReportID As AlmeVo.Enums.ReportTypes = AlmeVo.Enums.ReportTypes.BellanexBudgetComparison
    Private mSecondaryBudgetID As Integer = 0

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
                   ByVal iClientID As Integer,
                   ByVal sClientName As String,
                   ByVal sReportName As String,
                   ByVal dStartDate As DateTime,
                   ByVal dEndDate As DateTime,
                   ByVal bShowAccountNumber As Boolean,
                   ByVal bZeroBalances As Boolean,
                   ByVal sNetIncomeLabel As String,
                   ByVal RetainedEarningsGLAccount As Integer,
                   ByVal FYSTartMonth As Integer,
                   ByVal iSecondaryBudgetID As Integer,
                   ByVal ReportID As Integer)
        MyBase.New(_cp, ReportID)
        ' The Integer argument is converted to the report type enum, which GenerateDataset
        ' compares against BellanexBudgetComparison.
        mReportID = ReportID
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        ' Start and end are cut to whole days, so every posting on the end date, up to 23:59:59,
        ' falls inside the window.
        mPostingStart = New DateTime(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mSecondaryBudgetID = iSecondaryBudgetID
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "BellanexReportGen"
        End Get
    End Property

#Region " -- Datasets --"
    Public Function GenerateDataset(ByRef erMsg As String) As Boolean
        mDSBalances = New DataSet

        Dim sSelect As String = ""
        ' Queries run only for the Bellanex budget comparison. Any other ID returns True with an empty DataSet.
        If mReportID = AlmeVo.Enums.ReportTypes.BellanexBudgetComparison Then
            ' Reads the client's fiscal start month into mFYMonth; on failure erMsg carries the
            ' error and the method stops before building any tables.
            sSelect = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            If Not Globals.DT.SelectScalarInteger(sSelect, mFYMonth, erMsg) Then Return False
            Dim iFYYear As Integer = mPostingEnd.Year
            ' A fiscal year that starts in a later month than the posting end began in the
            ' previous calendar year. Start month 7 with an end in month 3 gives year Y-1, while
            ' start month 1 with the same end keeps year Y.
            If mFYMonth > mPostingEnd.Month Then
                iFYYear = mPostingEnd.Year - 1
            End If
            Dim dFYStart As New DateTime(iFYYear, mFYMonth, 1, 0, 0, 0)
            dFYStart.AddMinutes(-1)
            ' From here on, the posting start is the first day of the fiscal year, not the date
            ' given to the constructor.
            mPostingStart = dFYStart

            Dim dCurDate As DateTime = mPostingStart
            mARDateRanges = New ArrayList
            ' Each range runs from day 1 to the last day of its month. A range starting on day 1
            ' of month 2 ends one day before AddMonths(1), on the 28th or 29th. The next range
            ' starts exactly one month later.
            For i = 0 To 11
                Dim oDR As New WashDateRangeObject(dCurDate, dCurDate.AddMonths(1).AddDays(-1))
                mARDateRanges.Add(oDR)
                dCurDate = dCurDate.AddMonths(1)
            Next
            ' Chart of accounts for the client, excluding deleted accounts, is loaded as table
            ' COA.
            sSelect = "SELECT a.AccountNumber, a.AccountID, at.AccountType FROM Accounts a INNER JOIN AccountTypes at ON at.AccountTypeID = a.AccountTypeID WHERE a.IsDeleted = 0 AND a.ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            If Not Globals.DT.SelectFill(sSelect, "COA", mDSBalances, erMsg) Then Return False
            Dim alAccounts As New ArrayList()
            ' Collects the IDs of income, expense, reserve income and reserve expense accounts;
            ' all other account types are left out.
            For Each dr As DataRow In mDSBalances.Tables("COA").Rows
                Try
                    If xNullFunctions.sNull(dr("AccountType"), 0, True) = "Income" Then
                        alAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    ElseIf xNullFunctions.sNull(dr("AccountType"), 0, True) = "Expense" Then
                        alAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    ElseIf xNullFunctions.sNull(dr("AccountType"), 0, True) = "Reserve Income" Then
                        alAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    ElseIf xNullFunctions.sNull(dr("AccountType"), 0, True) = "Reserve Expense" Then
                        alAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    End If
                Catch ex As Exception

                End Try
            Next

            'REM -- Create a NVP table
            Dim tNVP As New DataTable("NVP")
            ' NVP gets its Name and Value columns but no rows in this method.
            tNVP.Columns.Add("Name", GetType(String))
            tNVP.Columns.Add("Value", GetType(Decimal))
            mDSBalances.Tables.Add(tNVP)
            ' ytdBalances covers the whole span from the fiscal year start to the posting end.
            sSelect = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(dFYStart, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True)
            If Not Globals.DT.SelectFill(sSelect, "ytdBalances", mDSBalances, erMsg) Then Return False
            'REM -- Setup the periods pragmatically in the dataset
            For Each oDRObj As WashDateRangeObject In mARDateRanges
                ' Actual balances load only for months that have fully ended by the posting end,
                ' so BalancesN exists just for closed months, while BudgetedN is loaded for all
                ' twelve.
                If oDRObj.PostingEnd <= mPostingEnd Then
                    sSelect = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(oDRObj.PostingStart, 1, True) & "," & xNullFunctions.dNull(oDRObj.PostingEnd, 1, True)
                    If Not Globals.DT.SelectFill(sSelect, "Balances" & mARDateRanges.IndexOf(oDRObj).ToString, mDSBalances, erMsg) Then Return False
                End If
                ' IndexOf gives this range's position, 0 to 11, because each range is a distinct
                ' object. That index is passed as both period arguments and also used as the table
                ' suffix.
                Dim iPer As Integer = mARDateRanges.IndexOf(oDRObj)
                sSelect = "EXEC [LoadReportingAccountBudgetedByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.iNull(iFYYear, 1, True) & "," & xNullFunctions.iNull(iPer, 1, True) & "," & xNullFunctions.iNull(iPer, 1, True)
                If Not Globals.DT.SelectFill(sSelect, "Budgeted" & mARDateRanges.IndexOf(oDRObj).ToString, mDSBalances, erMsg) Then Return False
            Next
        End If

        Return True
    End Function

    Public ReadOnly Property Dataset() As DataSet
        Get
            Return mDSBalances
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Does no work beyond timing. It records entry and returns True, and the Finally block logs
    ''' the elapsed milliseconds. The Catch only rethrows an exception after logging it as a fault.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(BellanexCustomReportDataGenerator).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(BellanexCustomReportDataGenerator).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(BellanexCustomReportDataGenerator).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Follows the same timing-only pattern as RunReport, with its own method name in the log
    ''' entries.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(BellanexCustomReportDataGenerator).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(BellanexCustomReportDataGenerator).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(BellanexCustomReportDataGenerator).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
