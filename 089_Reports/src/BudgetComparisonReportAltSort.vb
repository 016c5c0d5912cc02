' Builds a budget-versus-actual comparison report for one client over a posting date range.
' RunReport reads the client's fiscal-year start month and derives the fiscal year from the
' posting end date. It stops early if that year has no approved budget. Otherwise it fills one
' shared DataSet with several tables: actual balances for the year to date and for the period,
' budgeted amounts for the period and the year to date, and the annual budget. ParseOutData and
' RunHTMLReport are then called in that order, and any failure returns False with erMsg set.
Imports System.Math
Imports System.Reflection
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.Enums
Imports LoggingService

Partial Public Class BudgetComparisonReportAltSort
    Inherits ReportBase

    ''' <summary>
    ''' Returns a fixed name, independent of the user-supplied title stored in ReportTitle.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "BudgetComparisonReportAltSort"
        End Get
    End Property

    ''' <summary>
    ''' Every table loaded in RunReport (ytdBalances, Balances, Budgeted, YTDBudgeted, AnnualBudget)
    ''' is filled into this one DataSet, which the later parsing and rendering steps share.
    ''' </summary>
    Private mDSBalances As DataSet
    Private mARAllCategories As ArrayList

    Private mIncome, mExpense, mReserveIncome, mReserveExpense As Common_Objects.PrimaryType
    ''' <summary>
    ''' Starts at 1 (January) but is overwritten in RunReport by the client's FYStartMonth before
    ''' any fiscal calculation uses it.
    ''' </summary>
    Private mFYMonth As Integer = 1
    Private mPostingStart, mPostingEnd As DateTime
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""

    Private mURD As UserReportDefinition = Nothing

    Private mVarianceType As VarianceTypes

    ''' <summary>
    ''' Wraps the percent text for 0.5 in double quotes, so it can be placed directly as a quoted
    ''' value in generated markup.
    ''' </summary>
    Private standardBlankColWid As String = """" & FormatPercent(0.5).ToString() & """"
    Private mFYStartDate As DateTime


    ''' <summary>
    ''' The caller's dates are widened to whole days: the start becomes midnight and the end becomes
    ''' 23:59:59. The range therefore covers every posting on both boundary days.
    ''' </summary>
    Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String,
                   ByVal dPostingStart As Date, ByVal dPostingEnd As Date, ByVal sNetIncomeLabel As String, _
                   ByVal bShowAccountNumber As Boolean, ByVal VT As VarianceTypes)

        MyBase.New(_cp, ReportTypes.BudgetComparision)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mVarianceType = VT
    End Sub

    ''' <summary>
    ''' Same setup as the other constructor, plus a user report definition; the other constructor
    ''' leaves mURD as Nothing.
    ''' </summary>
    Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String,
                   ByVal dPostingStart As Date, ByVal dPostingEnd As Date, ByVal sNetIncomeLabel As String, _
                   ByVal bShowAccountNumber As Boolean, ByVal URD As UserReportDefinition, ByVal VT As VarianceTypes)
        MyBase.New(_cp, ReportTypes.BudgetComparision)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mVarianceType = VT
        mURD = URD
    End Sub

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        ' Looks up this method by its ByRef String signature so the timing logger can identify it;
        ' the same lookup is repeated in the Catch and Finally blocks.
        MethodTimeLogger.Enter(GetType(BudgetComparisonReportAltSort).GetMethod("RunReport", {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()

        Try
            mDSBalances = New DataSet
            Dim sSQL As String = ""
            Dim iFYYear, FYRet, i, f As Integer
            Dim dFYStartMonth As Date


            'Get Fiscal Year start month
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False


            'Get Fiscal Year
            iFYYear = mPostingEnd.Year

            ' A posting end before the fiscal start month belongs to the fiscal year that began
            ' the previous calendar year. For example, with FYStartMonth 7 and an end of March
            ' 2024, the fiscal year is 2023.
            If mPostingEnd.Month < mFYMonth Then
                iFYYear -= 1
            End If

            sSQL = "EXEC [CheckForApprovedBudget] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.iNull(iFYYear)

            FYRet = 0
            If Not DT.SelectScalarInteger(sSQL, FYRet, erMsg) Then Return False

            ' A zero result means no approved budget. A short HTML page explaining this is written
            ' into mHTML, and the same text goes into erMsg before returning False.
            If FYRet = 0 Then
                mHTML &= "<html xmlns=""http://www.w3.org/1999/xhtml"">"
                mHTML &= "<head><title>Not Authorized</title>"
                mHTML &= "<body><h1>There is no approved budget for the selected client, this report cannot be run until an approved budget is selected.</h1></body></html>"
                erMsg = "There is no approved budget for the selected client, this report cannot be run until an approved budget is selected."
                Return False
            End If

            dFYStartMonth = New Date(iFYYear, mFYMonth, 1, 0, 0, 0)
            mFYStartDate = dFYStartMonth

            ' Year-to-date actuals run from the first day of the fiscal year to the posting end.
            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID) & "," _
                                                                       & xNullFunctions.dNull(dFYStartMonth, 1) & "," _
                                                                       & xNullFunctions.dNull(mPostingEnd, 1)

            If Not DT.SelectFill(sSQL, "ytdBalances", mDSBalances, erMsg) Then Return False


            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID) & "," _
                                                                       & xNullFunctions.dNull(mPostingStart, 1) & "," _
                                                                       & xNullFunctions.dNull(mPostingEnd, 1)
            If Not DT.SelectFill(sSQL, "Balances", mDSBalances, erMsg) Then Return False

            'load the budget data
            FYRet = iFYYear

            ' f is the posting start's month offset from the fiscal start month. With FYStartMonth
            ' 7, a September start gives 2, and a March start in the following calendar year gives
            ' 12 - 7 + 3 = 8.
            If iFYYear = mPostingStart.Year Then
                If mPostingStart.Month > mFYMonth Then
                    f = mPostingStart.Month - mFYMonth
                Else
                    f = 0
                End If
            Else
                If mPostingStart.Month > mFYMonth Then
                    f = mPostingStart.Month - mFYMonth
                ElseIf mPostingStart.Month < mFYMonth Then
                    f = 12 - mFYMonth + mPostingStart.Month
                ElseIf mPostingStart.Month = mFYMonth Then
                    f = 0
                End If
            End If

            ' i is the same offset for the posting end month, so the Budgeted table covers budget
            ' months f through i of the fiscal year.
            If mPostingEnd.Month > mFYMonth Then
                i = mPostingEnd.Month - mFYMonth
            ElseIf mPostingEnd.Month < mFYMonth Then
                i = 12 - mFYMonth + mPostingEnd.Month
            ElseIf mPostingEnd.Month = mFYMonth Then
                i = 0
            End If

            sSQL = "EXEC [LoadReportingAccountBudgetedByRange] " & xNullFunctions.iNull(ClientID) & "," _
                                                                       & xNullFunctions.iNull(FYRet) & "," _
                                                                       & xNullFunctions.iNull(f) & "," _
                                                                       & xNullFunctions.iNull(i)

            If Not DT.SelectFill(sSQL, "Budgeted", mDSBalances, erMsg) Then Return False

            f = 12 - mFYMonth - 1


            If mPostingEnd.Month > mFYMonth Then
                i = mPostingEnd.Month - mFYMonth
            ElseIf mPostingEnd.Month < mFYMonth Then
                i = 12 - mFYMonth + mPostingEnd.Month
            ElseIf mPostingEnd.Month = mFYMonth Then
                i = f
            End If

            ' The month count from the fiscal start to the posting end replaces any value set just
            ' above. For example, 1 July 2023 to 31 March 2024 gives 8, so YTDBudgeted spans
            ' offsets 0 through 8.
            i = DateDiff(DateInterval.Month, dFYStartMonth, mPostingEnd)

            sSQL = "EXEC [LoadReportingAccountBudgetedByRange] " & xNullFunctions.iNull(ClientID) & "," _
                                                                       & xNullFunctions.iNull(FYRet) & "," _
                                                                       & xNullFunctions.iNull(0) & "," _
                                                                       & xNullFunctions.iNull(i)

            If Not DT.SelectFill(sSQL, "YTDBudgeted", mDSBalances, erMsg) Then Return False


            sSQL = "EXEC [LoadReportingAnnualBudget] " & xNullFunctions.iNull(ClientID) & "," _
                                                       & xNullFunctions.iNull(FYRet)
            If Not DT.SelectFill(sSQL, "AnnualBudget", mDSBalances, erMsg) Then Return False


            ' Parsing runs only after every table has loaded, and rendering runs only if parsing
            ' succeeds.
            If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False

            If Not RunHTMLReport(erMsg) Then Return False
            Return True

        Catch Ex As Exception
            ' The fault is logged and the exception rethrown unchanged, so callers still see it.
            LoggingService.MethodTimeLogger.Fault(GetType(BudgetComparisonReportAltSort).GetMethod("RunReport", {GetType(String).MakeByRefType()}), Ex)
            Throw
        Finally
            ' Runs on every exit path, including the early False returns, so the elapsed time is
            ' always logged.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(BudgetComparisonReportAltSort).GetMethod("RunReport", {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
