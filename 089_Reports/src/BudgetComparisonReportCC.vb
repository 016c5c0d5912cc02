' Builds an HTML budget-comparison report for one client, with one section per cost center.
' RunReport reads the client's fiscal-year start month, works out which budget year the posting
' end date falls in, and stops with a message if no approved budget exists for that year. It then
' chooses the cost centers to report and calls RunHTMLStyleSection once. For each cost center it
' reloads mDSBalances with actual and budget tables and passes them to ParseOutData and
' RunHTMLReport. Cost centers with no activity are skipped, and a page break separates the ones
' that are reported.
Imports System.Web.UI.WebControls.TreeView
Imports CommonClasses
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraEditors
Imports Reports.BudgetComparisonReport
Imports System.Data
Imports System.Data.SqlClient

Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports System.Collections
Imports LoggingService

Partial Public Class BudgetComparisonReportCC
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Holds the cost center list first, then is replaced for each cost center with that center's
    ''' balance and budget tables.
    ''' </summary>
    Private mDSBalances As DataSet
    Private mIncome As Common_Objects.PrimaryType
    Private mExpense As Common_Objects.PrimaryType
    Private mReserveIncome As Common_Objects.PrimaryType
    Private mReserveExpense As Common_Objects.PrimaryType
    ''' <summary>
    ''' First month of the client's fiscal year, read from Clients.FYStartMonth in RunReport; it
    ''' stays 1 until then.
    ''' </summary>
    Private mFYMonth As Integer = 1
    ''' <summary>
    ''' The title without the cost center suffix, kept so each loop pass can rebuild ReportTitle
    ''' without stacking earlier suffixes.
    ''' </summary>
    Private mBaseReportName As String = ""
    Private mPostingStart As DateTime
    Private mPostingEnd As DateTime
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' Only the second constructor sets this; a non-empty ReportName on it replaces the base title
    ''' for every cost center section.
    ''' </summary>
    Dim mURD As UserReportDefinition = Nothing

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "BudgetComparisonReportCC"
        End Get
    End Property

    Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dPostingStart As DateTime, dPostingEnd As DateTime, sNetIncomeLabel As String, bShowAccountNumber As Boolean, arSelectedCostCenterIDs As ArrayList, Optional useCondensedCurrencyFormatting As Boolean = False)
        MyBase.New(_cp, ReportTypes.rptBudgetComparison)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        ' The start is moved to midnight and the end to 23:59:59, so the whole end day is included
        ' in the ranges passed to the balance procedures.
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mSelectedCostCenterIDs = arSelectedCostCenterIDs
        mUseCondensedCurrencyFormatting = useCondensedCurrencyFormatting
    End Sub
    Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dPostingStart As DateTime,
            dPostingEnd As DateTime, sNetIncomeLabel As String, bShowAccountNumber As Boolean, URD As UserReportDefinition, arSelectedCostCenterIDs As ArrayList, useCondensedCurrencyFormatting As Boolean)
        MyBase.New(_cp, ReportTypes.rptBudgetComparison)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mURD = URD
        mSelectedCostCenterIDs = arSelectedCostCenterIDs
        mUseCondensedCurrencyFormatting = useCondensedCurrencyFormatting
    End Sub
    ''' <summary>
    ''' Cost center IDs to report, kept in step with mArCCNames so that the same index gives the
    ''' same cost center in both lists.
    ''' </summary>
    Private mArCCS As ArrayList
    Private mArCCNames As ArrayList
    Private mCurCCName As String = ""
    Private mVarianceType As VarianceTypes = VarianceTypes.Amount
    ''' <summary>
    ''' The percentage text of 0.5 from FormatPercent under the current culture, wrapped in double
    ''' quotes, for example "50.00%" with the quotes included.
    ''' </summary>
    Private standardBlankColWid As String = Chr(&H22) & (FormatPercent(0.5)).ToString & Chr(&H22)
    ''' <summary>
    ''' Nothing or an empty list means every loaded cost center is reported; the ID 0 adds the
    ''' "Other" bucket.
    ''' </summary>
    Private mSelectedCostCenterIDs As ArrayList = Nothing
    Private mUseCondensedCurrencyFormatting As Boolean = False

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
        mDSBalances = New DataSet
        mBaseReportName = ReportTitle
        Dim sSQL As String = ""
        sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & iNull(ClientID, 1, True)
        If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then Return False

        ' Budget year: the posting end year, less one when the end month comes before the fiscal
        ' start month. With FY month 7 and an end date of March 2024, this gives 2023.
        Dim BudgetPostDate As Int32 = mPostingEnd.Year
        If mPostingEnd.Month < mFYMonth Then BudgetPostDate -= 1

        sSQL = "EXEC [CheckForApprovedBudget] " & iNull(ClientID, 1, True) & "," & iNull(BudgetPostDate, 1, True)
        Dim BudgetSelected As Int32 = 0
        If Not DT.SelectScalarInteger(sSQL, BudgetSelected, erMsg) Then Return False
        ' The procedure's scalar result is 0 when no approved budget exists, and the report stops
        ' with that message.
        If BudgetSelected = 0 Then
            erMsg = "There is no approved budget for the selected client, this report cannot be run until an approved budget is selected."
            Return False
        End If

        sSQL = "EXEC LoadCostCenters " & iNull(ClientID, 1, True)
            If Not DT.SelectFill(sSQL, "CC", mDSBalances, erMsg) Then Return False

            mArCCS = New ArrayList
            mArCCNames = New ArrayList

            ' Replacing Nothing with an empty list lets the Contains(0) check below run without a
            ' null check.
            If mSelectedCostCenterIDs Is Nothing Then
                mSelectedCostCenterIDs = New ArrayList
            End If
            If mSelectedCostCenterIDs IsNot Nothing AndAlso mSelectedCostCenterIDs.Count > 0 Then
                For Each drCC As DataRow In mDSBalances.Tables("CC").Rows
                    If mSelectedCostCenterIDs.Contains(iNull(drCC("CostCenterID"), 0, True)) Then
                        ' Duplicate cost center rows are added only once, so the two parallel
                        ' lists stay aligned.
                        If Not mArCCS.Contains(iNull(drCC("CostCenterID"), 0, True)) Then
                            mArCCS.Add(iNull(drCC("CostCenterID"), 0, True))
                            mArCCNames.Add(sNull(drCC("CostCenterName"), 0, True))
                        End If
                    End If
                Next
            Else
                For Each drCC As DataRow In mDSBalances.Tables("CC").Rows
                    If Not mArCCS.Contains(iNull(drCC("CostCenterID"), 0, True)) Then
                        mArCCS.Add(iNull(drCC("CostCenterID"), 0, True))
                        mArCCNames.Add(sNull(drCC("CostCenterName"), 0, True))
                    End If
                Next
            End If
            ' "Other" (ID 0) is added only when it is explicitly selected; an empty selection,
            ' which means all cost centers, does not include it.
            If mSelectedCostCenterIDs.Contains(0) Then
                mArCCS.Add(0)
                mArCCNames.Add("Other")
            End If

            Dim FYStartDate As DateTime = New DateTime(BudgetPostDate, mFYMonth, 1, 0, 0, 0)
            mFYStartDate = FYStartDate

            If Not RunHTMLStyleSection(erMsg) Then Return False
            Dim bReportedAny As Boolean = False

            For i As Integer = 0 To mArCCS.Count - 1
                mCurCCName = mArCCNames(i).ToString()

                ' A new DataSet for each cost center keeps the previous center's tables from
                ' carrying over into this one.
                mDSBalances = New DataSet

                Dim iCCID As Integer = CInt(mArCCS(i))

                If Not mURD Is Nothing AndAlso mURD.ReportName <> "" Then
                    mBaseReportName = mURD.ReportName
                End If
                ReportTitle = mBaseReportName & " - " & mArCCNames(i).ToString()

                ' Year-to-date actuals, from the fiscal year start through the posting end; the
                ' next call loads the selected period alone into "Balances".
                sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & iNull(ClientID, 1, True) & "," &
                               dNull(FYStartDate, 1, True) & "," & dNull(mPostingEnd, 1, True) & "," & iNull(iCCID, 1, True)
                If Not DT.SelectFill(sSQL, "ytdBalances", mDSBalances, erMsg) Then Return False

                sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & iNull(ClientID, 1, True) & "," &
                                dNull(mPostingStart, 1, True) & "," & dNull(mPostingEnd, 1, True) & "," & iNull(iCCID, 1, True)
                If Not DT.SelectFill(sSQL, "Balances", mDSBalances, erMsg) Then Return False

                Dim ccBudgetYear2 As Integer = BudgetPostDate
                Dim ccBudgetStartMo2 As Integer, ccBudgetEndMo2 As Integer
                ' Budget months are zero-based offsets from the fiscal start month. With FY month
                ' 7 and budget year 2023, a September 2023 start gives 2 and a February 2024 start
                ' gives 12 - 7 + 2 = 7. A start month at or before the FY month in the budget year
                ' gives 0.
                If BudgetPostDate = mPostingStart.Year Then
                    If mPostingStart.Month > mFYMonth Then
                        ccBudgetStartMo2 = mPostingStart.Month - mFYMonth
                    Else
                        ccBudgetStartMo2 = 0
                    End If
                Else
                    If mPostingStart.Month > mFYMonth Then
                        ccBudgetStartMo2 = mPostingStart.Month - mFYMonth
                   ElseIf mPostingStart.Month < mFYMonth Then
                        ccBudgetStartMo2 = 12 - mFYMonth + mPostingStart.Month
                    ElseIf mPostingStart.Month = mFYMonth Then
                        ccBudgetStartMo2 = 0
                    End If
                End If

                ' End offset, worked the same way: with FY month 7, a March end gives 12 - 7 + 3 =
                ' 8, and a July end gives 0.
                If mPostingEnd.Month > mFYMonth Then
                    ccBudgetEndMo2 = mPostingEnd.Month - mFYMonth
                ElseIf mPostingEnd.Month < mFYMonth Then
                    ccBudgetEndMo2 = 12 - mFYMonth + mPostingEnd.Month
                ElseIf mPostingEnd.Month = mFYMonth Then
                    ccBudgetEndMo2 = 0
                End If


                sSQL = "EXEC [LoadReportingAccountBudgetedByRangeCC] " & iNull(ClientID, 1, True) & "," & iNull(ccBudgetYear2, 1, True) & "," & iNull(ccBudgetStartMo2, 1, True) & "," & iNull(ccBudgetEndMo2, 1, True) & "," & iNull(iCCID, 1, True)
                If Not DT.SelectFill(sSQL, "Budgeted", mDSBalances, erMsg) Then Return False

                ccBudgetStartMo2 = 12 - mFYMonth - 1
                If mPostingEnd.Month > mFYMonth Then
                    ccBudgetEndMo2 = mPostingEnd.Month - mFYMonth
                ElseIf mPostingEnd.Month < mFYMonth Then
                    ccBudgetEndMo2 = 12 - mFYMonth + mPostingEnd.Month
                ElseIf mPostingEnd.Month = mFYMonth Then
                    ccBudgetEndMo2 = ccBudgetStartMo2
                End If

                ' The year-to-date end offset is the count of month boundaries from the fiscal
                ' year start to the posting end, for example July 1 2023 to March 2024 gives 8.
                ' This value is what the YTD budget call receives.
                ccBudgetEndMo2 = CInt(DateDiff(DateInterval.Month, FYStartDate, mPostingEnd))

                ' Year-to-date budget runs from offset 0 through the end offset, for the same
                ' budget year and cost center.
                sSQL = "EXEC [LoadReportingAccountBudgetedByRangeCC] " & iNull(ClientID, 1, True) & "," & iNull(ccBudgetYear2, 1, True) & "," & iNull(0, 1, True) & "," & iNull(ccBudgetEndMo2, 1, True) & "," & iNull(iCCID, 1, True)
                If Not DT.SelectFill(sSQL, "YTDBudgeted", mDSBalances, erMsg) Then Return False

                sSQL = "EXEC [LoadReportingAnnualBudgetCC] " & iNull(ClientID, 1, True) & "," & iNull(ccBudgetYear2, 1, True) & "," & iNull(iCCID, 1, True)
                If Not DT.SelectFill(sSQL, "AnnualBudget", mDSBalances, erMsg) Then Return False

                ' A cost center is reported when any actual table has a row with transactions or
                ' any budget table has a nonzero amount; otherwise it gets no section at all.
                Dim hasTransactions As Boolean = False
                If mDSBalances.Tables("ytdBalances").Select("TransactionCount > 0").Length > 0 Then
                    hasTransactions = True
                End If
                If mDSBalances.Tables("Balances").Select("TransactionCount > 0").Length > 0 Then
                    hasTransactions = True
                End If
                If mDSBalances.Tables("Budgeted").Select("BudgetedAmount <> 0").Length > 0 Then
                    hasTransactions = True
                End If
                If mDSBalances.Tables("ytdBudgeted").Select("BudgetedAmount <> 0").Length > 0 Then
                    hasTransactions = True
                End If
                If mDSBalances.Tables("AnnualBudget").Select("BudgetedAmount <> 0").Length > 0 Then
                    hasTransactions = True
                End If

                If hasTransactions Then
                    ' At this point mDSBalances holds only this cost center's tables, and
                    ' ReportTitle already carries its name.
                    If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False

                    ' The page break goes before every reported cost center after the first one
                    ' reported, so each one starts on its own page.
                    If bReportedAny Then
                        mHTML &= "<p class=" & Chr(&H22) & "break" & Chr(&H22) & ">&nbsp;</p>"
                    End If
                    bReportedAny = True

                    If Not RunHTMLReport(erMsg) Then Return False
                End If
            Next

            ' The closing tags are added once after the loop, even when no cost center had
            ' activity.
            mHTML &= "</body></html>"
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' The Finally block runs on every exit, including the early Return False paths, so the
            ' elapsed time is always logged.
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
