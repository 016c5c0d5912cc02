' Produces a budget comparison report for one client over a posting date range. The constructors
' store the client, the range and display options. RunReport then reads the client's fiscal-year
' start month and requires an approved budget for the fiscal year that contains the range end. It
' fills mDSBalances with actual balances and budgeted amounts for both the range and the fiscal
' year to date, plus the annual budget. ParseOutData and RunHTMLReport are then called in that
' order. A failed data call returns False with erMsg as that call left it.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.Web
Imports Common_Objects
Imports CommonClasses
Imports AlmeVo
Imports LoggingService

Partial Public Class BudgetComparisonReport
    Inherits ReportBase
    ''' <summary>
    ''' Receives the tables ytdBalances, Balances, Budgeted, YTDBudgeted and AnnualBudget. RunReport
    ''' creates a new DataSet each run, so tables from an earlier run are not carried over.
    ''' </summary>
    Private mDSBalances As DataSet


    Private mIncome As PrimaryType
    Private mExpense As PrimaryType
    Private mReserveIncome As PrimaryType
    Private mReserveExpense As PrimaryType

    ''' <summary>
    ''' Fiscal-year start month, 1 to 12. It defaults to January and is replaced from the Clients
    ''' table at the start of each run.
    ''' </summary>
    Private mFYMonth As Integer = 1
    Private mPostingStart As Date
    Private mPostingEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' Set only by the second constructor; it stays Nothing when the first constructor is used.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    Private mVarianceType As VarianceTypes
    ''' <summary>
    ''' Text of 0.5 formatted as a percentage under the current culture, wrapped in double quotes.
    ''' </summary>
    Private standardBlankColWid As String = """" & FormatPercent(0.5).ToString() & """"
    Private mFYStartDate As Date
    Private mUseCondensedCurrencyFormatting As Boolean = False
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String, ByVal dPostingStart As Date, ByVal dPostingEnd As Date,
                   ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal VT As VarianceTypes, Optional useCondensedCurrencyFormatting As Boolean = False)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ClientFinance_BudgetComparison)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        ' The start is cut to midnight and the end is pushed to 23:59:59, so both boundary days
        ' are wholly included whatever time of day the caller passed.
        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mVarianceType = VT
        mUseCondensedCurrencyFormatting = useCondensedCurrencyFormatting
    End Sub

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String, ByVal dPostingStart As Date, ByVal dPostingEnd As Date,
                   ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal URD As UserReportDefinition,
                   ByVal VT As VarianceTypes, ByVal useCondensedCurrencyFormatting As Boolean)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ClientFinance_BudgetComparison)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mVarianceType = VT
        mURD = URD
        mUseCondensedCurrencyFormatting = useCondensedCurrencyFormatting
    End Sub

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The entry, fault and elapsed-time logs all find this method by its ByRef String
        ' signature. The Finally block logs the time even when a step returns False early.
        MethodTimeLogger.Enter(GetType(BudgetComparisonReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim iCount As Integer
            Dim sCmd As String
            mDSBalances = New System.Data.DataSet
            sCmd = ""
            sCmd = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID)
            ' On success, mFYMonth receives the client's fiscal-year start month by reference.
            If Not DT.SelectScalarInteger(sCmd, mFYMonth, erMsg) Then Return False

            Dim iYear As Integer
            Dim dDate As Date

            ' A fiscal year is named by the calendar year it starts in. With FYMonth 7 and an end
            ' date in March 2024, iYear becomes 2023.
            iYear = mPostingEnd.Year
            If mPostingEnd.Month < mFYMonth Then iYear -= 1

            sCmd = "EXEC [CheckForApprovedBudget] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.iNull(iYear)

            iCount = 0

            If Not DT.SelectScalarInteger(sCmd, iCount, erMsg) Then Return False

            ' With no approved budget, a short HTML page giving the reason is appended to mHTML,
            ' and the same text is put in erMsg.
            If iCount = 0 Then
                mHTML += "<html xmlns=""http://www.w3.org/1999/xhtml"">"
                mHTML += "<head><title>Not Authorized</title>"
                mHTML += "<body><h1>There is no approved budget for the selected client, this report cannot be run until an approved budget is selected.</h1></body></html>"
                erMsg = "There is no approved budget for the selected client, this report cannot be run until an approved budget is selected."
                Return False
            Else
                ' Fiscal-year start, for example July 1 2023. It is the lower bound for the
                ' year-to-date balances and the base for the year-to-date budget month count.
                dDate = New Date(iYear, mFYMonth, 1, 0, 0, 0)
                mFYStartDate = dDate
                sCmd = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(dDate, 1) & "," & xNullFunctions.dNull(mPostingEnd, 1)

                If Not DT.SelectFill(sCmd, "ytdBalances", mDSBalances, erMsg) Then Return False

                sCmd = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(mPostingStart, 1) & "," & xNullFunctions.dNull(mPostingEnd, 1)

                If Not DT.SelectFill(sCmd, "Balances", mDSBalances, erMsg) Then Return False

                Dim iBudgetYear As Integer
                Dim fm As Integer
                Dim tm As Integer


                iBudgetYear = iYear

                ' fm is the zero-based month offset of the range start within the fiscal year. If
                ' the start falls in the fiscal year's first calendar year, a month before the
                ' fiscal start month is clamped to 0. With FYMonth 7, a May 2023 start gives 0 and
                ' an October 2023 start gives 3. In the next calendar year the offset wraps: a
                ' February 2024 start gives 12 - 7 + 2 = 7.
                If iYear = mPostingStart.Year Then
                    If mPostingStart.Month > mFYMonth Then
                        fm = mPostingStart.Month - mFYMonth
                    Else
                        fm = 0
                    End If
                Else
                    If mPostingStart.Month > mFYMonth Then
                        fm = mPostingStart.Month - mFYMonth
                    ElseIf mPostingStart.Month < mFYMonth Then
                        fm = 12 - mFYMonth + mPostingStart.Month
                    ElseIf mPostingStart.Month = mFYMonth Then
                        fm = 0
                    End If
                End If


                ' tm is the same kind of offset for the range end. With FYMonth 7, a March 2024
                ' end gives 8 and a July end gives 0, so Budgeted covers fiscal months fm through
                ' tm.
                If mPostingEnd.Month > mFYMonth Then
                    tm = mPostingEnd.Month - mFYMonth
                ElseIf mPostingEnd.Month < mFYMonth Then
                    tm = 12 - mFYMonth + mPostingEnd.Month
                ElseIf mPostingEnd.Month = mFYMonth Then
                    tm = 0
                End If


                sCmd = "EXEC [LoadReportingAccountBudgetedByRange] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.iNull(iBudgetYear) & "," & xNullFunctions.iNull(fm) & "," & xNullFunctions.iNull(tm)

                If Not DT.SelectFill(sCmd, "Budgeted", mDSBalances, erMsg) Then Return False


                fm = 12 - mFYMonth - 1


                If mPostingEnd.Month > mFYMonth Then
                    tm = mPostingEnd.Month - mFYMonth
                ElseIf mPostingEnd.Month < mFYMonth Then
                    tm = 12 - mFYMonth + mPostingEnd.Month
                ElseIf mPostingEnd.Month = mFYMonth Then
                    tm = fm
                End If

                ' Counts the calendar month boundaries from the fiscal-year start to the range
                ' end. July 1 2023 to March 31 2024 gives 8.
                tm = DateDiff(DateInterval.Month, dDate, mPostingEnd)


                ' The year-to-date budget always starts at fiscal month 0 and runs through the
                ' offset just computed.
                sCmd = "EXEC [LoadReportingAccountBudgetedByRange] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.iNull(iBudgetYear) & "," & xNullFunctions.iNull(0) & "," & xNullFunctions.iNull(tm)

                If Not DT.SelectFill(sCmd, "YTDBudgeted", mDSBalances, erMsg) Then Return False

                sCmd = "EXEC [LoadReportingAnnualBudget] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.iNull(iBudgetYear)

                If Not DT.SelectFill(sCmd, "AnnualBudget", mDSBalances, erMsg) Then Return False

                ' Parsing runs only after all five tables have loaded, and HTML generation runs
                ' only after parsing succeeds.
                If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False

                If Not RunHTMLReport(erMsg) Then Return False

                Return True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(BudgetComparisonReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            ' Exceptions are logged as faults and rethrown unchanged rather than turned into a
            ' False result.
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(BudgetComparisonReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    Public Overrides ReadOnly Property ReportName As String
        Get
            ' A constant identifier, separate from the ReportTitle that the constructors set.
            Return "BudgetComparisonReport"
        End Get
    End Property

End Class
