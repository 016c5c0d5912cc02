' Builds a budget-versus-actual comparison report for one client. RunReport reads the client's
' fiscal start month and works out the fiscal year of the posting end date. It stops unless an
' approved budget exists for that year, then fills mDSBalances with five tables: year-to-date and
' period actuals, period and year-to-date budget, and the annual budget. ParseOutData and
' RunHTMLReport then run in that order over that shared DataSet and the option fields set by the
' constructors. Each step returns False with erMsg set on failure, and exceptions are logged and
' rethrown.
Imports DevExpress.Utils.Menu
Imports AlmeVo
Imports DevExpress.XtraGrid.Localization
Imports CommonClasses
Imports Common_Objects
Imports System.Reflection
Imports CaliberData




Partial Public Class BudgetComparisonSummary
    Inherits ReportBase
    ''' <summary>
    ''' Holds tables named ytdBalances, Balances, Budgeted, YTDBudgeted and AnnualBudget. It is
    ''' replaced with a new DataSet on each RunReport call.
    ''' </summary>
    Private mDSBalances As DataSet
    Private mIncome As PrimaryType
    Private mExpense As PrimaryType
    Private mReserveIncome As PrimaryType
    Private mReserveExpense As PrimaryType
    ''' <summary>
    ''' Fiscal year start month, 1 to 12. It defaults to January but is overwritten from the Clients
    ''' table before any date math.
    ''' </summary>
    Private mFYMonth As Integer = 1
    Private mPostingStart As DateTime
    Private mPostingEnd As DateTime
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    Private mURD As UserReportDefinition = Nothing
    Private mVarianceType As VarianceTypes
    Private mUseCondensedCurrencyFormatting As Boolean
    ''' <summary>
    ''' Double-quoted text of FormatPercent(0.5), so its exact characters follow the current
    ''' culture's percent formatting.
    ''' </summary>
    Private standardBlankColWid As String = """" & FormatPercent(0.5).ToString & """"
    ''' <summary>
    ''' Set by RunReport to the first day of the fiscal year that contains the posting end.
    ''' </summary>
    Private mFYStartDate As DateTime

    ''' <summary>
    ''' Time parts are dropped: start becomes midnight and end becomes 23:59:59, so a date-only
    ''' range covers whole days. This overload leaves mURD as Nothing.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dPostingStart As DateTime, dPostingEnd As DateTime, sNetIncomeLabel As String, bShowAccountNumber As Boolean, VT As VarianceTypes, Optional useCondensedCurrencyFormatting As Boolean = False)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BudgetComparison)
        Me.ClientID = iClientID
        Me.ClientName = sClientName
        Me.ReportTitle = sReportName
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mVarianceType = VT
        mUseCondensedCurrencyFormatting = useCondensedCurrencyFormatting
    End Sub

    ''' <summary>
    ''' Same date normalization as the other constructor, plus storing the user report definition in
    ''' mURD.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dPostingStart As DateTime, dPostingEnd As DateTime, sNetIncomeLabel As String, bShowAccountNumber As Boolean, URD As UserReportDefinition, VT As VarianceTypes, Optional useCondensedCurrencyFormatting As Boolean = False)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BudgetComparison)
        Me.ClientID = iClientID
        Me.ClientName = sClientName
        Me.ReportTitle = sReportName
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mVarianceType = VT
        mURD = URD
        mUseCondensedCurrencyFormatting = useCondensedCurrencyFormatting
    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "BudgetComparisonReport"
        End Get
    End Property

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        ' MakeByRefType is needed because the lookup must match RunReport's ByRef String
        ' parameter; a plain String type would not find the method.
        LoggingService.MethodTimeLogger.Enter(GetType(BudgetComparisonSummary).GetMethod(NameOf(RunReport), New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim iRet As Integer
            Dim cMonths As Integer
            Dim otMonths As Integer
            Dim sSQL As String = ""
            Dim iCurrentFYYear As Integer
            Dim iCount As Integer
            Dim dtFYStartDate As DateTime
            Dim PrimaryYear As Integer

            mDSBalances = New DataSet
            sSQL = ""
            sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then
                Return False
            End If

            ' A fiscal year is named by the calendar year it starts in. Example: with fiscal start
            ' month 7, a posting end of March 2024 gives 2023, and a posting end of August 2024
            ' gives 2024.
            iCurrentFYYear = mPostingEnd.Year
            If mPostingEnd.Month < mFYMonth Then
                iCurrentFYYear -= 1
            End If
            sSQL = "EXEC [CheckForApprovedBudget] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(iCurrentFYYear, 1, True)
            iCount = 0
            If Not DT.SelectScalarInteger(sSQL, iCount, erMsg) Then
                Return False
            End If

            ' The reason goes into mHTML as a minimal page as well as into erMsg, so callers that
            ' display the HTML still see why nothing ran.
            If iCount = 0 Then
                'HARD STOP - DO NOT ALLOW REPORT TO GENERATE
                mHTML &= "<html xmlns=""http://www.w3.org/1999/xhtml"">"
                mHTML &= "<head><title>Not Authorized</title>"
                mHTML &= "<body><h1>There is no approved budget for the selected client, this report cannot be run until an approved budget is selected.</h1></body></html>"
                erMsg = "There is no approved budget for the selected client, this report cannot be run until an approved budget is selected."
                Return False
            End If

            ' Continuing the example, fiscal month 7 in year 2023 gives 1 July 2023.
            dtFYStartDate = New DateTime(iCurrentFYYear, mFYMonth, 1, 0, 0, 0)
            mFYStartDate = dtFYStartDate
            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(dtFYStartDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPostingEnd, 1, True)
            ' Year-to-date actuals run from the fiscal start, not from the posting start; the
            ' posting start only affects the Balances table loaded next.
            If Not DT.SelectFill(sSQL, "ytdBalances", mDSBalances, erMsg) Then
                Return False
            End If

            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPostingStart, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPostingEnd, 1, True)
            If Not DT.SelectFill(sSQL, "Balances", mDSBalances, erMsg) Then
                Return False
            End If

            PrimaryYear = iCurrentFYYear

            ' iRet becomes the zero-based month offset of the posting start within the fiscal
            ' year. Example: fiscal month 7 with a start of February 2024 in fiscal 2023 takes the
            ' Else branch, giving 12 - 7 + 2 = 7. A start in the fiscal year's own calendar year
            ' but before the fiscal month is clamped to 0.
            If iCurrentFYYear = mPostingStart.Year Then
                If mPostingStart.Month > mFYMonth Then
                    iRet = mPostingStart.Month - mFYMonth
                Else
                    iRet = 0
                End If
            Else
                If mPostingStart.Month > mFYMonth Then
                    iRet = mPostingStart.Month - mFYMonth
                ElseIf mPostingStart.Month < mFYMonth Then
                    iRet = 12 - mFYMonth + mPostingStart.Month
                ElseIf mPostingStart.Month = mFYMonth Then
                    iRet = 0
                End If
            End If

            ' Same offset rule for the posting end month. With fiscal month 7 and an end in March,
            ' this gives 12 - 7 + 3 = 8.
            If mPostingEnd.Month > mFYMonth Then
                otMonths = mPostingEnd.Month - mFYMonth
            ElseIf mPostingEnd.Month < mFYMonth Then
                otMonths = 12 - mFYMonth + mPostingEnd.Month
            ElseIf mPostingEnd.Month = mFYMonth Then
                otMonths = 0
            End If

            ' The period budget covers offsets iRet through otMonths of PrimaryYear.
            sSQL = "EXEC [LoadReportingAccountBudgetedByRange] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(PrimaryYear, 1, True) & "," & AlmeVo.xNullFunctions.iNull(iRet, 1, True) & "," & AlmeVo.xNullFunctions.iNull(otMonths, 1, True)
            If Not DT.SelectFill(sSQL, "Budgeted", mDSBalances, erMsg) Then
                Return False
            End If

            iRet = 12 - mFYMonth - 1
            If mPostingEnd.Month > mFYMonth Then
                cMonths = mPostingEnd.Month - mFYMonth
            ElseIf mPostingEnd.Month < mFYMonth Then
                cMonths = 12 - mFYMonth + mPostingEnd.Month
            ElseIf mPostingEnd.Month = mFYMonth Then
                cMonths = iRet
            End If

            ' DateDiff counts month boundaries crossed, so 1 July 2023 to 31 March 2024 gives 8,
            ' the same as otMonths in that example.
            cMonths = CInt(DateDiff(DateInterval.Month, dtFYStartDate, mPostingEnd))
            ' The year-to-date budget covers offsets 0 through cMonths of PrimaryYear.
            sSQL = "EXEC [LoadReportingAccountBudgetedByRange] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(PrimaryYear, 1, True) & "," & AlmeVo.xNullFunctions.iNull(0, 1, True) & "," & AlmeVo.xNullFunctions.iNull(cMonths, 1, True)
            If Not DT.SelectFill(sSQL, "YTDBudgeted", mDSBalances, erMsg) Then
                Return False
            End If

            sSQL = "EXEC [LoadReportingAnnualBudget] " & AlmeVo.xNullFunctions.iNull(Me.ClientID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(PrimaryYear, 1, True)
            If Not DT.SelectFill(sSQL, "AnnualBudget", mDSBalances, erMsg) Then
                Return False
            End If

            ' Runs only after all five tables are filled, since both it and RunHTMLReport work
            ' from mDSBalances.
            If Not ParseOutData(mbShowAccountNumber, erMsg) Then
                Return False
            End If

            If Not RunHTMLReport(erMsg) Then
                Return False
            End If

            RunReport = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(BudgetComparisonSummary).GetMethod(NameOf(RunReport), New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(BudgetComparisonSummary).GetMethod(NameOf(RunReport), New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function


End Class
