' Produces an HTML income statement trend with one table per cost center, each with a column per
' month of the posting range and a total column. RunReport writes the page head and styles into
' mHTML. Then, for each cost center and lastly for ID 0, it reloads a whole-range balance table
' and one balance table per month into mDSBalances, calls ParseOutData to rebuild the four section
' objects from those tables, and calls RunHTMLReport to add that center's table. ParseOutData must
' run before RunHTMLReport, because the section fields it fills are what RunHTMLReport,
' AddPrimaryObjSection and the net income helpers read, all indexed by position in mARDateRanges.
' When a UserReportDefinition is given, RunHTMLReport takes a separate DataTable path that
' replaces mHTML, and the section and net income helpers write nothing.
Imports CommonClasses
Imports CaliberData
Imports LoggingService

''' <summary>
''' Builds one HTML page per cost center and a last page for ID 0. Each page has a column per
''' month from the posting start and a total column, with income, expense and reserve
''' sections and net income lines.
''' </summary>
Public Class IncomeStatementTrendByPeriodCC
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Holds the CCS table first, then, for each cost center in turn, that center's ytdBalances
    ''' table and one Balances table per month; RunReport replaces it at the start of every center.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' The four section objects are rebuilt by ParseOutData for every cost center and read by
    ''' RunHTMLReport, AddPrimaryObjSection and both net income helpers; each starts with one cost
    ''' center named Period with ID 0.
    ''' </summary>
    Private mIncome As CCPrimaryType
    Private mExpense As CCPrimaryType
    Private mReserveIncome As CCPrimaryType
    Private mReserveExpense As CCPrimaryType

    ''' <summary>
    ''' Heading for the current page: ReportTitle plus the cost center name, set in RunReport before
    ''' each RunHTMLReport call and shown only by the default layout.
    ''' </summary>
    Private mCurrentReportName As String = ""

    ''' <summary>
    ''' Whole-day bounds set by the constructors; used for the whole-range query and for the date
    ''' line in every heading.
    ''' </summary>
    Private mPostingStart As DateTime
    Private mPostingEnd As DateTime
    ''' <summary>
    ''' Passed into each CCAccount built by ParseOutData.
    ''' </summary>
    Private mbShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Label of the final line written by AddTotalNetIncomeLine.
    ''' </summary>
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' Monthly DateRangeObjects for the posting range. An entry's index picks its Balances table
    ''' and its period amounts, so the list must not change between ParseOutData and RunHTMLReport.
    ''' </summary>
    Private mARDateRanges As ArrayList
    ''' <summary>
    ''' When set, RunHTMLReport uses its DataTable layout, and AddPrimaryObjSection,
    ''' AddNetIncomeLine and AddTotalNetIncomeLine skip their output.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    ''' <summary>
    ''' Start is moved to midnight and end to 23:59:59 of their days, so postings late on the last
    ''' day still fall in the range; e.g. an end of 3:15 PM on the 31st becomes 11:59:59 PM on the
    ''' 31st. Without a report definition, the default layout is used.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Int32, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As DateTime, ByVal dPostingEnd As DateTime, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementTrendByCC)

        Me.ClientID = iClientID
        Me.ClientName = sClientName
        Me.ReportTitle = sReportName
        Me.mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        Me.mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
    End Sub

    ''' <summary>
    ''' Same as the other constructor, but keeps a UserReportDefinition, which switches
    ''' RunHTMLReport to its definition-driven path.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Int32, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As DateTime, ByVal dPostingEnd As DateTime, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal URD As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementTrendByCC)

        Me.ClientID = iClientID
        Me.ClientName = sClientName
        Me.ReportTitle = sReportName
        Me.mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        Me.mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mURD = URD
    End Sub

    ''' <summary>
    ''' Fixed key for this report type, separate from the user-facing ReportTitle.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "IncomeStatementTrendByCC"
        End Get
    End Property

    ''' <summary>
    ''' Returns False with erMsg set when a query, ParseOutData or RunHTMLReport fails, leaving
    ''' mHTML partly built. Other exceptions are logged and rethrown. The Finally block logs elapsed
    ''' time on every exit path, including the early returns.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, MethodTimeLogger.CategoryEnum.SharedReportExecution.ToString)

        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            mDSBalances = New DataSet

            Dim sql As String = ""

            ' A range's position in mARDateRanges is its period index. It names the Balances
            ' table for the month and is stored as PeriodIndex on each account's period amount.
            mARDateRanges = DateRangeObject.MonthlyRanges(mPostingStart, mPostingEnd)

            ' Cost centers are loaded first into CCS; their IDs and names are copied out below
            ' because mDSBalances is replaced for each center and CCS goes with it.
            sql = "EXEC [LoadCostCenters] " & AlmeVo.xNullFunctions.iNull(ClientID, 1)
            If Not Globals.DT.SelectFill(sql, "CCS", mDSBalances, erMsg) Then Return False

            ' The document head and stylesheet are written once; each center's table is added to
            ' mHTML after them by RunHTMLReport.
            Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(ReportTitle)
            sb.Append("</title>")
            sb.Append("<script language=""javascript"" type=""text/javascript""> ")
            sb.Append("</script></head><body>")
            ' The style block sits after the opening body tag. It defines the classes the default
            ' layout uses: bodyStyle for the table, header for title rows, total for cells with a
            ' top border, BorderAround for period captions and break for page breaks.
            sb.Append("<style type=""text/css"">")
            sb.Append(ControlChars.NewLine)
            sb.Append("table.headerStyle {")
            sb.Append(ControlChars.NewLine)
            sb.Append("background-color: white;")
            sb.Append(ControlChars.NewLine)
            sb.Append("}")

            sb.Append(ControlChars.NewLine)
            sb.Append("table.headerStyle th {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
            sb.Append("}")

            sb.Append(ControlChars.NewLine)
            sb.Append("table.headerStyle td {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            sb.Append("}")

            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle {")
            sb.Append(ControlChars.NewLine)
            sb.Append("background-color: white;")
            sb.Append(ControlChars.NewLine)
            sb.Append("}")

            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle th {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-bottom-width:2px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-top-width:0px;")
            sb.Append(ControlChars.NewLine)

            sb.Append("border-right-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-left-width:0px;}")
            sb.Append(ControlChars.NewLine)


            sb.Append("table.bodyStyle td.header {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")

            sb.Append(ControlChars.NewLine)
            sb.Append("table.bodyStyle td {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' mso-number-format is an Excel property; \@ asks Excel to treat these cells as text
            ' when the HTML is opened there.
            sb.Append("mso-number-format:\@;")
            sb.Append(ControlChars.NewLine)
            sb.Append("}")

            sb.Append("table.bodyStyle td.total {")
            sb.Append(ControlChars.NewLine)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-bottom-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-top-width:1px;")
            sb.Append(ControlChars.NewLine)

            sb.Append("border-right-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-left-width:0px;}")

            ' Repeats each table's thead, holding client name, title, dates and month captions, at
            ' the top of every printed page.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")

            sb.Append(ControlChars.NewLine)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("p.BorderAround {")
            sb.Append("font-family:Arial;font-size:8pt;text-align:center;")
            sb.Append("border-style:groove;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-bottom-width:2px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-top-width:1px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-right-width:2px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-left-width:1px;}")

            sb.Append("p.underline {")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-bottom-width:2px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-top-width:0px;")
            sb.Append(ControlChars.NewLine)

            sb.Append("border-right-width:0px;")
            sb.Append(ControlChars.NewLine)
            sb.Append("border-left-width:0px;}")
            ' Used by RunReport to start each cost center's page on a new printed page.
            sb.Append("p.break { page-break-before: always; }")
            sb.Append(ControlChars.NewLine)
            sb.Append("</style>")
            sb.Append(ControlChars.NewLine)
            ' mHTML now holds only the head; the body for each center follows in the loop.
            mHTML = sb.ToString

            ' Parallel lists: the name at each position belongs to the ID at the same position,
            ' which idx relies on below.
            Dim arCostCenterID As New ArrayList
            Dim arCostCenterName As New ArrayList
            For Each drr As DataRow In mDSBalances.Tables("CCS").Rows
                arCostCenterID.Add(AlmeVo.xNullFunctions.iNull(drr.Item("CostCenterID"), 0))
                arCostCenterName.Add(AlmeVo.xNullFunctions.sNull(drr.Item("CostCenterName"), 0))
            Next

            ' ID 0 with the name NONE is always appended, so it is processed last and gets the
            ' final page, even when CCS returned no rows.
            arCostCenterID.Add(0)
            arCostCenterName.Add("NONE")

            ' idx follows the loop position to pick the matching name and to tell when the last
            ' page is reached.
            Dim idx As Integer = 0
            For Each iCCID As Integer In arCostCenterID

                ' A fresh DataSet per center starts with no Balances tables and no Used column,
                ' which ParseOutData adds to ytdBalances on every call.
                mDSBalances = New DataSet

                ' Whole-range balances for this center; ParseOutData takes the year-to-date totals
                ' from this table.
                sql = "EXEC [LoadReportingCCAccountBalancesByRange] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.dNull(Me.mPostingStart, 1) & "," & AlmeVo.xNullFunctions.dNull(Me.mPostingEnd, 1) & "," & iCCID

                If Not Globals.DT.SelectFill(sql, "ytdBalances", mDSBalances, erMsg) Then Return False

                ' One query per month; the table name carries the month's index, e.g. three ranges
                ' give Balances0, Balances1 and Balances2.
                For Each drers As DateRangeObject In mARDateRanges
                    sql = "EXEC [LoadReportingCCAccountBalancesByRange] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.dNull(drers.PostingStart, 1) & "," & AlmeVo.xNullFunctions.dNull(drers.PostingEnd, 1) & "," & iCCID

                    If Not Globals.DT.SelectFill(sql, "Balances" & mARDateRanges.IndexOf(drers).ToString, mDSBalances, erMsg) Then Return False
                Next

                ' Rebuilds the four sections from this center's tables; it must finish before
                ' RunHTMLReport reads them.
                If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False

                mCurrentReportName = ReportTitle & " - " & arCostCenterName.Item(idx)

                ' In the default layout this appends to mHTML; with a report definition it assigns
                ' mHTML outright.
                If Not RunHTMLReport(erMsg) Then Return False

                ' A page break goes between pages only, with none after the last page, the one for
                ' ID 0.
                If (idx <> arCostCenterID.Count - 1) Then
                    mHTML &= "<p class=""break"">&nbsp;</p>"
                End If

                idx += 1

            Next

            ' Closes the body opened in the head written before the loop.
            mHTML &= "</body></html>"

            Return True

        Catch ex As Exception
            ' Logged and rethrown, so the caller still sees the exception.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()

            Call LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodInfo.GetCurrentMethod,
                stopWatch.ElapsedMilliseconds,
                MethodTimeLogger.CategoryEnum.SharedReportExecution.ToString
            )
        End Try


    End Function

    ''' <summary>
    ''' Turns this center's tables into the four sections. The first pass walks each month's
    ''' top-level rows and builds or extends one account per row with that month's amount; the first
    ''' month an account appears in also claims its whole-range rows for its YTD total. A second
    ''' pass adds accounts that have only whole-range rows, with a YTD total and no month amounts.
    ''' Any exception becomes erMsg and a False result.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean

        Try
            ' New objects on each call, so nothing carries over from the previous cost center.
            mIncome = New CCPrimaryType("Income")
            mExpense = New CCPrimaryType("Expense")
            mReserveIncome = New CCPrimaryType("Reserve Income")
            mReserveExpense = New CCPrimaryType("Reserve Expense")

            ' Each section gets one cost center named Period with ID 0; the loops below put every
            ' account into the first cost center, and the net income helpers pair the sections by
            ' position.
            Dim fakeCostCenter As CostCenter = New CostCenter
            fakeCostCenter.CostCenterID = 0
            fakeCostCenter.CostCenterName = "Period"
            mIncome.CostCenters.Add(fakeCostCenter)

            fakeCostCenter = New CostCenter
            fakeCostCenter.CostCenterID = 0
            fakeCostCenter.CostCenterName = "Period"
            mExpense.CostCenters.Add(fakeCostCenter)

            fakeCostCenter = New CostCenter
            fakeCostCenter.CostCenterID = 0
            fakeCostCenter.CostCenterName = "Period"
            mReserveIncome.CostCenters.Add(fakeCostCenter)

            fakeCostCenter = New CostCenter
            fakeCostCenter.CostCenterID = 0
            fakeCostCenter.CostCenterName = "Period"
            mReserveExpense.CostCenters.Add(fakeCostCenter)

            ' Used marks whole-range rows already claimed, so the same YTD rows are not counted in
            ' a second month or listed again in the second pass.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))

            For Each balanceMonth As DateRangeObject In mARDateRanges
                ' Only top-level rows, with ParentID 0 or null, are taken; rows under them are
                ' folded in below.
                Dim drsMonth As DataRow() = mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(balanceMonth).ToString).Select("ParentID = 0  OR ParentID IS NULL", "SortOrder, CategoryName, AccountNumber")

                For Each dr As DataRow In drsMonth

                    ' The month balance and transaction count include every row whose ParentID is
                    ' this account, e.g. a parent of 100 with children of 40 and 60 gives 200.
                    Dim TotBal As Decimal = AlmeVo.xNullFunctions.decNull(dr.Item("Balance"))
                    ' Stays 0 unless this row claims unused whole-range rows in the loop below.
                    Dim YTDTotBal As Decimal = 0
                    Dim TotTrans As Integer = AlmeVo.xNullFunctions.iNull(dr.Item("TransactionCount"))

                    Dim drTS As DataRow() = mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(balanceMonth).ToString).Select("ParentID = " & AlmeVo.xNullFunctions.iNull(dr.Item("AccountId")))
                    For Each dr2 As DataRow In drTS
                        TotBal += AlmeVo.xNullFunctions.decNull(dr2.Item("Balance"))
                        TotTrans += AlmeVo.xNullFunctions.iNull(dr2.Item("TransactionCount"))
                    Next

                    ' Whole-range rows for this account not yet claimed; only the first month in
                    ' which the account appears as a top-level row finds them.
                    Dim drYTDarr As DataRow() = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & AlmeVo.xNullFunctions.iNull(dr.Item("AccountId")))

                    For Each dr1 As DataRow In drYTDarr
                        ' Assigned, not added: with more than one matching row, only the last
                        ' row's balance and the children summed after it remain.
                        YTDTotBal = AlmeVo.xNullFunctions.decNull(dr1.Item("Balance"))
                        ' Whole-range transactions are added to TotTrans, so an account with none
                        ' in this month but some over the whole range still passes the TotTrans
                        ' check in the first month it appears; in later months it needs
                        ' transactions of its own in that month.
                        TotTrans += AlmeVo.xNullFunctions.iNull(dr1.Item("TransactionCount"))
                        dr1.Item("Used") = 1
                        ' Children are matched by ParentID without the Used filter and then
                        ' marked, so the second pass skips them.
                        Dim drYTD As DataRow() = mDSBalances.Tables("ytdBalances").Select("ParentID = " & AlmeVo.xNullFunctions.iNull(dr.Item("AccountId")))
                        For Each dr2 As DataRow In drYTD
                            YTDTotBal += AlmeVo.xNullFunctions.decNull(dr2.Item("Balance"))
                            TotTrans += AlmeVo.xNullFunctions.iNull(dr2.Item("TransactionCount"))
                            dr2.Item("Used") = 1
                        Next
                    Next

                    ' Rows with no transactions, balance sheet account types and types matching
                    ' none of the four sections are left out.
                    If TotTrans > 0 Then
                        If Not IsBalanceSheetItem(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                            Dim pt As CCPrimaryType = Nothing
                            ' The tests run in this order, so a type that matches more than one
                            ' goes to the first section that matches.
                            If IsIncome(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                pt = mIncome
                            Else
                                If IsExpense(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                    pt = mExpense
                                Else
                                    If IsReserveIncome(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                        pt = mReserveIncome
                                    Else
                                        If IsReserveExpense(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                            pt = mReserveExpense
                                        End If
                                    End If
                                End If
                            End If

                            If Not pt Is Nothing Then
                                pt.GetCategory(dr)
                                Dim CostCenter As CostCenter = Nothing
                                ' Takes the first cost center, the Period one added above;
                                ' CostCenter stays Nothing only if the collection is empty.
                                For Each CostCenter In pt.CostCenters
                                    Exit For
                                Next
                                If Not CostCenter Is Nothing Then
                                    Dim CCAcct As CCAccount = Nothing
                                    ' An account already built in an earlier month gets another
                                    ' period amount; its Total and YTDTotal keep the values from
                                    ' its first month, and YTDTotBal is 0 by now anyway because
                                    ' its whole-range rows are marked used.
                                    CCAcct = CostCenter.GetChildAccount(AlmeVo.xNullFunctions.iNull(dr.Item("AccountId")))
                                    If Not CCAcct Is Nothing Then
                                        Dim CCPeriodTot As New CCPeriodAmounts
                                        ' PeriodIndex is the month's position in mARDateRanges,
                                        ' the same index AddPrimaryObjSection later passes to
                                        ' GetPeriodAmount.
                                        CCPeriodTot.PeriodIndex = mARDateRanges.IndexOf(balanceMonth)
                                        CCPeriodTot.Total = TotBal
                                        CCAcct.PeriodAmounts.Add(CCPeriodTot)
                                    Else
                                        ' First month for this account: the new account takes
                                        ' TotBal as its Total and first period amount, and
                                        ' YTDTotBal as its YTD total.
                                        CostCenter.ChildAccounts.Add(CreateCCChildAccount(dr, TotBal, YTDTotBal, bShowAccountNumber, mARDateRanges.IndexOf(balanceMonth)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Next


            ' Second pass over whole-range rows that no month claimed, i.e. accounts never seen as
            ' a top-level row in any month table, in the same sort order as the first pass.
            For Each dr As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "SortOrder, CategoryName, AccountNumber")
                ' A child whose parent has its own YTD row is folded into that parent instead of
                ' being listed on its own.
                If mDSBalances.Tables("ytdBalances").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(dr.Item("ParentID"))).Length > 0 Then Continue For

                ' Same folding as the first pass: the row's own balance plus every row whose
                ' ParentID is this account.
                Dim TotBal As Decimal = AlmeVo.xNullFunctions.decNull(dr.Item("Balance"))
                Dim TotTrans As Integer = AlmeVo.xNullFunctions.iNull(dr.Item("TransactionCount"))
                Dim drTS As DataRow() = mDSBalances.Tables("ytdBalances").Select("ParentID = " & AlmeVo.xNullFunctions.iNull(dr.Item("AccountId")))
                For Each dr2 As DataRow In drTS
                    TotBal += AlmeVo.xNullFunctions.decNull(dr2.Item("Balance"))
                    TotTrans += AlmeVo.xNullFunctions.iNull(dr2.Item("TransactionCount"))
                Next

                ' Same transaction, balance sheet and section tests as the first pass.
                If TotTrans > 0 Then
                    If Not IsBalanceSheetItem(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                        Dim pt As CCPrimaryType = Nothing
                        If IsIncome(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                            pt = mIncome
                        Else
                            If IsExpense(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                pt = mExpense
                            Else
                                If IsReserveIncome(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                    pt = mReserveIncome
                                Else
                                    If IsReserveExpense(AlmeVo.xNullFunctions.sNull(dr("AccountType"))) Then
                                        pt = mReserveExpense
                                    End If
                                End If
                            End If
                        End If

                        If Not pt Is Nothing Then
                            pt.GetCategory(dr)
                            Dim CostCenter As CostCenter = Nothing
                            For Each CostCenter In pt.CostCenters
                                Exit For
                            Next
                            If Not CostCenter Is Nothing Then
                                ' These accounts get only a YTD total, so they add to the total
                                ' column but carry no period amounts.
                                CostCenter.ChildAccounts.Add(CreateYTDCCChildAccount(dr, TotBal, bShowAccountNumber))
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' The failure text goes back to RunReport, which stops and returns False.
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' The account starts with this month as its first period amount. Total also holds that
    ''' first month's balance. A failure while building is passed on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As CCAccount
        Try
            Dim retAcct As New CCAccount(bShowAccountNumber)
            retAcct.AccountID = AlmeVo.xNullFunctions.iNull(dr.Item("AccountID"))
            retAcct.AccountName = AlmeVo.xNullFunctions.sNull(dr.Item("AccountName"))
            retAcct.AccountNumber = AlmeVo.xNullFunctions.sNull(dr.Item("AccountNumber"))
            ' CostCenterID is always 0, matching the single Period cost center the account is put
            ' into.
            retAcct.CostCenterID = 0
            retAcct.Total = TotBalance
            retAcct.YTDTotal = YTDTotBalance
            Dim CCPeriodAmt As New CCPeriodAmounts
            CCPeriodAmt.Total = TotBalance
            CCPeriodAmt.PeriodIndex = PeriodIndex
            retAcct.PeriodAmounts.Add(CCPeriodAmt)
            Return retAcct
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds an account for the second pass of ParseOutData: only YTDTotal is set from the
    ''' balance; Total is not set and no period amounts are added.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As CCAccount
        Try
            Dim retAcct As New CCAccount(bShowAccountNumber)
            retAcct.AccountID = AlmeVo.xNullFunctions.iNull(dr.Item("AccountID"))
            retAcct.AccountName = AlmeVo.xNullFunctions.sNull(dr.Item("AccountName"))
            retAcct.AccountNumber = AlmeVo.xNullFunctions.sNull(dr.Item("AccountNumber"))
            retAcct.CostCenterID = 0
            retAcct.YTDTotal = totBalance
            Return retAcct
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, MethodTimeLogger.CategoryEnum.SharedReportExecution.ToString)

        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' These stay True on the default path; the definition path sets them from its own
            ' columns.
            Dim bContainsPeriod As Boolean = True
            Dim bContainsYTD As Boolean = True
            Dim bContainsAccount As Boolean = True

            If Not mURD Is Nothing Then
                Try

                    ' ParseOutData gives each section one Period cost center; with just one, only
                    ' the Accounts, PeriodTotal and YTDTotal columns are added.
                    Dim containsCostCenters As Boolean = mIncome.CostCenters.Count > 1

                    Dim dtHTML As New DataTable

                    dtHTML.Columns.Add("Accounts", GetType(System.String))

                    If containsCostCenters Then
                        For Each cc As CostCenter In mIncome.CostCenters
                            ' One column per cost center, prefixed PeriodCC, so the StartsWith
                            ' period tests below pick it up together with PeriodTotal.
                            dtHTML.Columns.Add("PeriodCC" & cc.CostCenterName, GetType(System.String))
                        Next
                    End If


                    dtHTML.Columns.Add("PeriodTotal", GetType(System.String))

                    If containsCostCenters Then
                        For Each cc As CostCenter In mIncome.CostCenters
                            dtHTML.Columns.Add("YTDCC" & cc.CostCenterName, GetType(System.String))
                        Next
                    End If


                    dtHTML.Columns.Add("YTDTotal", GetType(System.String))

                    Dim arColumns As New ArrayList


                    mURD.SortColumns()

                    ' Only columns named in the definition turn these on.
                    bContainsPeriod = False
                    bContainsYTD = False
                    bContainsAccount = False

                    ' Each definition column maps to table columns: the accounts type to Accounts,
                    ' periods to every column starting with period, and YTD to every column
                    ' starting with ytd, in table order.
                    For Each oCol As UserReportDefinition.URDCol In mURD.URDColumns1
                        Select Case oCol.ColumnType
                            Case UserReportDefinition.ColumnTypes.IncomeAccounts
                                arColumns.Add("Accounts")
                                bContainsAccount = True
                            Case UserReportDefinition.ColumnTypes.IncomePeriods
                                bContainsPeriod = True
                                For Each dc As DataColumn In dtHTML.Columns
                                    If dc.ColumnName.Trim.ToLower.StartsWith("period") Then
                                        arColumns.Add(dc.ColumnName)
                                    End If
                                Next
                            Case UserReportDefinition.ColumnTypes.IncomeYTD
                                bContainsYTD = True
                                For Each dc As DataColumn In dtHTML.Columns
                                    If dc.ColumnName.Trim.ToLower.StartsWith("ytd") Then
                                        arColumns.Add(dc.ColumnName)
                                    End If
                                Next
                        End Select
                    Next

                    'make sure the datatable columns show up in the same order as the 
                    'element control's columns
                    For cnt As Integer = 0 To arColumns.Count - 1
                        ' Each chosen column moves to its list position; e.g. a definition listing
                        ' YTD then accounts gives YTDTotal at 0 and Accounts at 1, with
                        ' PeriodTotal pushed to 2. Columns the definition omits stay after the
                        ' chosen ones.
                        dtHTML.Columns(dtHTML.Columns.IndexOf(arColumns.Item(cnt))).SetOrdinal(cnt)
                    Next


                    Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(ReportTitle)
                    sb.Append("</title>")
                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append("</script></head><body>")

                    ' The style comes from the definition through Functions.BuildStyleSection
                    ' rather than the fixed stylesheet RunReport writes.
                    sb.Append(Functions.BuildStyleSection(mURD, True, 0))
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                    ' 2, plus two per cost center only when there is more than one, plus 2: one
                    ' cost center gives 4, and three give 2 + 6 + 2 = 10.
                    Dim totColumnCount As Integer = 2 + (IIf(mIncome.CostCenters.Count > 1, mIncome.CostCenters.Count * 2, 0)) + 2

                    Dim col1Wid As String = """25%"""
                    Dim standardWid As String = """8%"""

                    sb.Append("<thead>")

                    sb.Append("<tr><td class=""header"" colspan=""" & totColumnCount.ToString & """>")
                    sb.Append(Me.ClientName)
                    sb.Append("</th></tr>")
                    sb.Append("<tr><td class=""header""  colspan=""" & totColumnCount.ToString & """>")
                    sb.Append(ReportTitle)
                    sb.Append("</th></tr>")
                    sb.Append("<tr><td class=""header""  colspan=""" & totColumnCount.ToString & """>")
                    sb.Append(mPostingStart.ToShortDateString)
                    sb.Append(" - ")
                    sb.Append(mPostingEnd.ToShortDateString)
                    sb.Append("</td></tr>")


                    sb.Append("<tr><td></td>")

                    sb.Append("</thead>")




                    ' The first data row holds the period and Year To Date captions.
                    Dim drHTML As DataRow = dtHTML.NewRow
                    dtHTML.Rows.Add(drHTML)

                    Dim bIsFirst As Boolean = False

                    If bContainsPeriod Then
                        For Each dc As DataColumn In dtHTML.Columns
                            If dc.ColumnName.Trim.ToLower.StartsWith("period") Then
                                If Not bIsFirst Then
                                    ' The first period column gets one cell spanning all period
                                    ' columns, which are the cost center ones plus PeriodTotal;
                                    ' the rest get the -|- marker, which is written as nothing.
                                    ' With three cost centers the span is 4, and the three
                                    ' following period columns emit no cell.
                                    drHTML.Item(dc.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>"
                                    bIsFirst = True
                                Else
                                    drHTML.Item(dc.ColumnName) = "-|-"
                                End If
                            End If
                        Next
                    End If

                    ' Reset so the first ytd column also gets its spanning caption.
                    bIsFirst = False

                    If bContainsYTD Then

                        For Each dc As DataColumn In dtHTML.Columns
                            If dc.ColumnName.Trim.ToLower.StartsWith("ytd") Then
                                If Not bIsFirst Then
                                    drHTML.Item(dc.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">Year To Date</p></td>"
                                    bIsFirst = True
                                Else
                                    drHTML.Item(dc.ColumnName) = "-|-"
                                End If
                            End If
                        Next

                    End If

                    ' With a definition set, the section and net income helpers return without
                    ' writing, so dtHTML holds only the caption row and the blank rows added here.
                    If Not AddPrimaryObjSection(mIncome, sb, col1Wid, standardWid, totColumnCount, dtHTML, arColumns, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then Return False
                    If Not AddPrimaryObjSection(mExpense, sb, col1Wid, standardWid, totColumnCount, dtHTML, arColumns, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then Return False
                    Call AddNetIncomeLine(sb, mIncome, mExpense, "Operating Net Income", dtHTML)
                    'Add blank line
                    drHTML = dtHTML.NewRow
                    dtHTML.Rows.Add(drHTML)
                    ' Column 0 is the first column in display order after SetOrdinal, not
                    ' necessarily Accounts.
                    drHTML(0) = "<td>&nbsp;</td>"

                    ' Reserve sections are added only when either one has items.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then

                        If Not AddPrimaryObjSection(mReserveIncome, sb, col1Wid, standardWid, totColumnCount, dtHTML, arColumns, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then Return False
                        If Not AddPrimaryObjSection(mReserveExpense, sb, col1Wid, standardWid, totColumnCount, dtHTML, arColumns, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then Return False
                        Call AddNetIncomeLine(sb, mReserveIncome, mReserveExpense, "Reserve Net Income", dtHTML)

                    End If

                    'Add blank line
                    drHTML = dtHTML.NewRow
                    dtHTML.Rows.Add(drHTML)
                    drHTML(0) = "<td>&nbsp;</td>"

                    Call AddTotalNetIncomeLine(sb, mIncome, mExpense, mReserveIncome, mReserveExpense, dtHTML)

                    ' Each DataTable row becomes one table row: empty or null values become an
                    ' empty cell, the -|- marker becomes nothing so the spanning cell before it
                    ' covers its place, and any other value is written as the HTML it holds.
                    For Each dr As DataRow In dtHTML.Rows
                        sb.Append("<tr>")
                        sb.Append(ControlChars.NewLine)
                        For Each dc As DataColumn In dtHTML.Columns
                            Dim s As String = AlmeVo.xNullFunctions.sNull(dr.Item(dc.ColumnName))
                            If s = "" And Not s = "-|-" Then
                                s = "<td></td>"
                            Else
                                If s = "-|-" Then
                                    s = ""
                                End If
                            End If
                            sb.Append(s)


                            ' A spacer cell follows the Accounts column and both total columns.
                            If (dc.ColumnName.Trim.ToLower.StartsWith("accounts") Or (dc.ColumnName.Trim.ToLower = "periodtotal" Or dc.ColumnName.Trim.ToLower = "ytdtotal")) Then
                                If dtHTML.Columns.IndexOf(dc) <= (dtHTML.Columns.Count - 1) Then
                                    sb.Append("<td>&nbsp</td>")
                                End If
                            End If

                        Next
                        sb.Append("</tr>")
                        sb.Append(ControlChars.NewLine)
                    Next

                    sb.Append("</td></tr></table>")
                    sb.Append("</td></tr></table>")
                    sb.Append(ControlChars.NewLine)
                    sb.Append("</body></html>")
                    ' Assigns rather than appends, so the head RunReport wrote earlier is replaced
                    ' by this full document.
                    mHTML = sb.ToString

                    Return True
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

            End If

            ' Default layout: builds only the table and appends it to mHTML, after the head or
            ' after the previous center's page break.
            Try

                Dim sb As New System.Text.StringBuilder
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(ControlChars.NewLine)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                ' An amount and a spacer per month plus a label and a total: three months give 2*3
                ' + 2 = 8, the span of the heading rows.
                Dim totColumnCount As Integer = (2 * mARDateRanges.Count) + 2
                Dim col1Width As String = """20%"""
                ' Months share 80% of the width after the 20% label column; 80 divided by the
                ' count is a Double, so three months give a fractional width written out in full
                ' in the current culture's number format.
                Dim standardColWid As String = """" & 80 / mARDateRanges.Count & "%"""

                sb.Append("<thead>")

                sb.Append("<tr><td class=""header"" colspan=""" & totColumnCount.ToString & """>")
                sb.Append(Me.ClientName)
                sb.Append("</th></tr>")
                sb.Append("<tr><td class=""header""  colspan=""" & totColumnCount.ToString & """>")
                ' Unlike the definition layout, the title here includes the cost center name set
                ' by RunReport.
                sb.Append(Me.mCurrentReportName)
                sb.Append("</th></tr>")
                sb.Append("<tr><td class=""header""  colspan=""" & totColumnCount.ToString & """>")
                sb.Append(mPostingStart.ToShortDateString)
                sb.Append(" - ")
                sb.Append(mPostingEnd.ToShortDateString)
                sb.Append("</td></tr>")


                ' Month captions row: an empty cell over the label column, then each month's label
                ' followed by an empty spacer cell, matching the amount and spacer cells
                ' AddPrimaryObjSection writes per month.
                sb.Append("<tr><td></td>")

                For Each drers As DateRangeObject In mARDateRanges
                    sb.Append("<td align=""center""><p class=""BorderAround"">")
                    sb.Append(drers.DateRangeString)
                    sb.Append("</p></td>")
                    sb.Append("<td></td>")
                Next

                sb.Append("<td align=""center""><p class=""BorderAround"">Total</p></td>")
                sb.Append("</tr>")

                sb.Append("</thead>")


                ' Nothing is passed for the table and column list, which belong only to the
                ' definition layout.
                If Not AddPrimaryObjSection(mIncome, sb, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then Return False
                If Not AddPrimaryObjSection(mExpense, sb, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then Return False

                Call AddNetIncomeLine(sb, mIncome, mExpense, "Operating Net Income", Nothing)

                ' Operating sections always print, even when empty; the reserve sections and their
                ' net line print only when either reserve section has items.
                If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    If Not AddPrimaryObjSection(mReserveIncome, sb, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then Return False
                    If Not AddPrimaryObjSection(mReserveExpense, sb, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then Return False
                    Call AddNetIncomeLine(sb, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                End If

                sb.Append("<tr><td>&nbsp;</td></tr>")

                ' The last line adds all four sections per month and over the whole range.
                Call AddTotalNetIncomeLine(sb, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)

                sb.Append("</td></tr></table>")
                sb.Append("</td></tr></table>")
                sb.Append(ControlChars.NewLine)
                ' Appended so that each center's page follows the head and the pages before it.
                mHTML &= sb.ToString


            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopWatch.Stop()

            Call LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodInfo.GetCurrentMethod,
                stopWatch.ElapsedMilliseconds,
                MethodTimeLogger.CategoryEnum.SharedReportExecution.ToString
            )
        End Try
    End Function

    ''' <summary>
    ''' Writes one section in the default layout: a header row, then for each category a caption,
    ''' one row per account type and a category total, then the section total. Each month gets an
    ''' amount cell plus a spacer, followed by YTD cells; per-cost-center YTD cells appear only when
    ''' there is more than one cost center. Returns True at once when a report definition is set,
    ''' and turns exceptions into erMsg and False.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As CCPrimaryType, ByRef HTML As System.Text.StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean
        Try
            If Not mURD Is Nothing Then
                Return True
            Else

                Dim bContainsCostCenters As Boolean = PrimObj.CostCenters.Count > 1

                'Business Rule: if the name of the PrimObj equals "Income" then all its numbers should be a negative value
                Dim bIncome As Boolean = False
                ' Contains runs after ToLower, so Reserve Income is negated too; e.g. a stored
                ' -1500 shows as 1,500.00 in the current culture's currency format.
                If PrimObj.Name.Trim.ToLower.Contains("income") Then
                    bIncome = True
                End If

                'load the income or expense section, or the reserve income or reserve expense sections
                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" width=" & col1Width & "><b>")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b></td>")

                If bContainsCostCenters Then
                    For Each costCenter As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=" & standardColWid & ">")
                        HTML.Append(costCenter.CostCenterName)
                        HTML.Append("</th>")
                    Next
                End If

                ' Month columns in the section header stay blank; the month labels are in the
                ' thead RunHTMLReport wrote.
                For Each balanceMonth As DateRangeObject In mARDateRanges
                    HTML.Append("<th align=""right"" width=" & standardColWid & "></th>")
                    HTML.Append("<th align=""right"" width=""4px""></th>")
                Next

                HTML.Append("<th width=" & standardColWid & ">")
                HTML.Append(IIf(bContainsCostCenters, "Total", ""))
                HTML.Append("</th>")
                HTML.Append("<th width = ""2""></th>")


                If bContainsCostCenters Then
                    For Each costCenter As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=" & standardColWid & ">")
                        HTML.Append(costCenter.CostCenterName)
                        HTML.Append("</th>")
                    Next
                End If

                HTML.Append("<th align=""right"" width=" & standardColWid & ">")
                HTML.Append(IIf(bContainsCostCenters, "Total", ""))
                HTML.Append("</th>")
                HTML.Append("</tr>")

                Dim PeriodTot As Decimal = 0
                Dim YTDTot As Decimal = 0
                Dim AccTot As Decimal = 0
                Dim CCTot As Decimal = 0

                ' YTDTot is reused as the scratch sum for each cell below and reset before each
                ' use.
                For Each Cat As CCCategory In PrimObj.Categories

                    YTDTot = 0
                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """><u>")
                    HTML.Append(Cat.CategoryName)
                    HTML.Append("</u></td></tr>")
                    Cat.AccountTypes.Sort()
                    For Each cctype As CCAccountType In Cat.AccountTypes
                        HTML.Append("<tr>")
                        HTML.Append("<td>")
                        HTML.Append(cctype.ToString)
                        HTML.Append("</td>")
                        YTDTot = 0
                        ' For every cost center and month, finds the first account with this
                        ' type's AccountID and prints its amount for that month; when no account
                        ' matches or GetPeriodAmount returns Nothing, 0 is printed.
                        For Each costCenter As CostCenter In PrimObj.CostCenters
                            For Each balanceMonth As DateRangeObject In mARDateRanges
                                YTDTot = 0
                                For Each Acct As CCAccount In costCenter.ChildAccounts
                                    If Not Acct.AccountID = cctype.AccountID Then Continue For
                                    Dim cpa As CCPeriodAmounts = Acct.GetPeriodAmount(mARDateRanges.IndexOf(balanceMonth))
                                    If cpa Is Nothing Then Exit For
                                    YTDTot += cpa.Total
                                    Exit For
                                Next
                                HTML.Append("</td>")
                                HTML.Append("<td align=""right"">")
                                HTML.Append(FormatCurrency(IIf(bIncome, YTDTot * -1, YTDTot), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                HTML.Append("</td>")
                                HTML.Append("<td>&nbsp</td>")
                            Next
                        Next

                        'Loop through the total ytd
                        YTDTot = 0
                        ' YTD part: with several cost centers, each gets its own cell holding the
                        ' account's YTDTotal; the final cell is the sum across cost centers.
                        For Each costCenter As CostCenter In PrimObj.CostCenters

                            If bContainsCostCenters Then
                                HTML.Append("<td align=""right"">")
                            End If

                            For Each Acct As CCAccount In costCenter.ChildAccounts
                                If Not Acct.AccountID = cctype.AccountID Then Continue For
                                If bContainsCostCenters Then
                                    HTML.Append(FormatCurrency(IIf(bIncome, Acct.YTDTotal * -1, Acct.YTDTotal), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                End If
                                YTDTot += Acct.YTDTotal
                                Exit For
                            Next

                            HTML.Append("</td>")
                        Next


                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(IIf(bIncome, YTDTot * -1, YTDTot), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                    Next

                    HTML.Append("<tr>")
                    HTML.Append("<td width=" & col1Width & "><u>Total ")
                    HTML.Append(Cat.CategoryName)
                    HTML.Append("</u></td>")
                    YTDTot = 0
                    For Each costCenter As CostCenter In PrimObj.CostCenters
                        For Each balanceMonth As DateRangeObject In mARDateRanges
                            YTDTot = 0
                            AccTot = 0
                            ' Category totals per cost center and month come from the category
                            ' object; when no CCTotal is returned, the cell shows 0.
                            Dim CCTotal As CCTotal = Cat.GetPeriodCostCenterTotal(costCenter, mARDateRanges.IndexOf(balanceMonth))
                            If Not CCTotal Is Nothing Then
                                AccTot = CCTotal.Total
                                YTDTot += AccTot
                            End If
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(FormatCurrency(IIf(bIncome, YTDTot * -1, YTDTot), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                            HTML.Append("</td>")
                            HTML.Append("<td></td>")
                        Next
                    Next

                    'Loop through the total ytd
                    YTDTot = 0
                    For Each costCenter As CostCenter In PrimObj.CostCenters
                        If bContainsCostCenters Then
                            HTML.Append("<td class=""total"" align=""right"">")
                        End If
                        AccTot = 0
                        ' Category YTD total per cost center, added up for the final cell; a
                        ' missing total leaves a blank cell when cost centers are listed.
                        Dim CCTotal As CCTotal = Cat.GetYTDCostCenterTotal(costCenter)
                        If Not CCTotal Is Nothing Then
                            AccTot = CCTotal.Total
                            If bContainsCostCenters Then
                                HTML.Append(FormatCurrency(IIf(bIncome, AccTot * -1, AccTot), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                            End If
                            YTDTot += AccTot
                        Else
                            If bContainsCostCenters Then
                                HTML.Append("&nbsp;")
                            End If
                        End If
                        If bContainsCostCenters Then
                            HTML.Append("</td>")
                        End If
                    Next

                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(IIf(bIncome, YTDTot * -1, YTDTot), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                Next

                HTML.Append("<tr>")
                HTML.Append("<td style=""font-style:italic;"">Total ")
                HTML.Append(PrimObj.Name)
                HTML.Append("</td>")
                YTDTot = 0
                ' Section total for each month: the sum of that month's amount over every account
                ' of the cost center, across all categories.
                For Each costCenter As CostCenter In PrimObj.CostCenters
                    For Each balanceMonth As DateRangeObject In mARDateRanges
                        YTDTot = 0
                        If costCenter.ChildAccounts.Count > 0 Then
                            AccTot = 0
                            For Each Acct As CCAccount In costCenter.ChildAccounts
                                Dim cpa As CCPeriodAmounts = Acct.GetPeriodAmount(mARDateRanges.IndexOf(balanceMonth))
                                If Not cpa Is Nothing Then AccTot += cpa.Total
                            Next
                            YTDTot += AccTot
                        End If
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(IIf(bIncome, YTDTot * -1, YTDTot), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        HTML.Append("</td>")
                        HTML.Append("<td></td>")
                    Next
                Next

                YTDTot = 0
                For Each costCenter As CostCenter In PrimObj.CostCenters
                    If bContainsCostCenters Then
                        HTML.Append("<td align=""right"">")
                    End If


                    ' The YTD section total uses each cost center's YTDCostCenterTotal; a cost
                    ' center with no accounts adds nothing.
                    If costCenter.ChildAccounts.Count > 0 Then
                        If bContainsCostCenters Then
                            HTML.Append(FormatCurrency(IIf(bIncome, costCenter.YTDCostCenterTotal() * -1, costCenter.YTDCostCenterTotal), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        End If
                        YTDTot += costCenter.YTDCostCenterTotal()
                    End If
                Next

                HTML.Append("</td>")

                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(IIf(bIncome, YTDTot * -1, YTDTot), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                HTML.Append("</td>")
                HTML.Append("</tr>")
                ' Two blank rows separate this section from the next line.
                HTML.Append("<tr><td>&nbsp;</td></tr>")
                HTML.Append("<tr><td>&nbsp;</td></tr>")
                Return True
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one net line in the default layout: for each month the income and expense section
    ''' totals are added and the sum is negated for display, then the same is done with the YTD
    ''' totals. Writes nothing when a report definition is set.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As System.Text.StringBuilder, ByVal PrimObjIncome As CCPrimaryType, ByVal PrimObjExpense As CCPrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)
        If mURD Is Nothing Then
            Dim NetIncome As Decimal = 0
            Dim containsCC As Boolean = PrimObjIncome.CostCenters.Count > 1

            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")

            ' Cost centers are paired by position, so the expense section needs at least as many
            ' as the income one; ParseOutData gives both the single Period cost center.
            For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim IncCC As CostCenter = PrimObjIncome.CostCenters.Item(i)
                Dim ExCC As CostCenter = PrimObjExpense.CostCenters.Item(i)

                For Each balanceMonth As DateRangeObject In mARDateRanges

                    NetIncome = 0
                    Dim PCCT As Decimal = IncCC.PeriodCostCenterTotal(mARDateRanges.IndexOf(balanceMonth))
                    Dim PCCT2 As Decimal = ExCC.PeriodCostCenterTotal(mARDateRanges.IndexOf(balanceMonth))

                    ' e.g. an income total of -10,000 and an expense total of 7,000 sum to -3,000,
                    ' shown as 3,000.00.
                    NetIncome += PCCT + PCCT2

                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(NetIncome * -1, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    HTML.Append("</td>")
                    HTML.Append("<td>&nbsp;</td>")
                Next

            Next

            NetIncome = 0
            For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim IncCC As CostCenter = PrimObjIncome.CostCenters.Item(i)
                Dim ExCC As CostCenter = PrimObjExpense.CostCenters.Item(i)

                ' YTD net per cost center, shown in its own cell only with several cost centers;
                ' the final cell holds their sum.
                Dim NI As Decimal = IncCC.YTDCostCenterTotal + ExCC.YTDCostCenterTotal

                NetIncome += NI

                If containsCC Then
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(NI * -1, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    HTML.Append("</td>")
                End If
            Next

            HTML.Append("<td class=""total"" align=""right"">")
            HTML.Append(FormatCurrency(NetIncome * -1, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If
    End Sub

    ''' <summary>
    ''' Same scheme as AddNetIncomeLine over all four sections, paired by position, under the label
    ''' given to the constructor; writes nothing when a report definition is set.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As System.Text.StringBuilder, ByVal PrimObjIncome As CCPrimaryType, ByVal PrimObjExpense As CCPrimaryType, ByVal PrimObjResIncome As CCPrimaryType, ByVal PrimObjResExpense As CCPrimaryType, ByRef dt As DataTable)

        If mURD Is Nothing Then
            Dim NetIncome As Decimal = 0
            Dim containsCC As Boolean = PrimObjIncome.CostCenters.Count > 1

            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(mNetIncomeLabel)
            HTML.Append("</td>")

            For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim IncCC As CostCenter = PrimObjIncome.CostCenters.Item(i)
                Dim ExCC As CostCenter = PrimObjExpense.CostCenters.Item(i)
                Dim ResIncCC As CostCenter = PrimObjResIncome.CostCenters.Item(i)
                Dim ResExpCC As CostCenter = PrimObjResExpense.CostCenters.Item(i)

                For Each balanceMonth As DateRangeObject In mARDateRanges

                    NetIncome = 0
                    Dim PCCT As Decimal = IncCC.PeriodCostCenterTotal(mARDateRanges.IndexOf(balanceMonth))
                    Dim PCCT2 As Decimal = ExCC.PeriodCostCenterTotal(mARDateRanges.IndexOf(balanceMonth))
                    Dim PCCT3 As Decimal = ResIncCC.PeriodCostCenterTotal(mARDateRanges.IndexOf(balanceMonth))
                    Dim PCCT4 As Decimal = ResExpCC.PeriodCostCenterTotal(mARDateRanges.IndexOf(balanceMonth))

                    ' e.g. -10,000 income, 7,000 expense, -500 reserve income and 200 reserve
                    ' expense sum to -3,300, shown as 3,300.00.
                    NetIncome += (PCCT + PCCT2 + PCCT3 + PCCT4)

                    ' With more than one cost center, this month's amount gets an extra cell ahead
                    ' of the regular one.
                    If containsCC Then
                        HTML.Append("<td class=""total"" align=""right"">")
                        HTML.Append(FormatCurrency(NetIncome * -1, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                        HTML.Append("</td>")
                    End If

                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(NetIncome * -1, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    HTML.Append("</td>")
                    HTML.Append("<td>&nbsp;</td>")
                Next

            Next

            NetIncome = 0
            For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim IncCC As CostCenter = PrimObjIncome.CostCenters.Item(i)
                Dim ExCC As CostCenter = PrimObjExpense.CostCenters.Item(i)
                Dim ResIncCC As CostCenter = PrimObjResIncome.CostCenters.Item(i)
                Dim ResExpCC As CostCenter = PrimObjResExpense.CostCenters.Item(i)

                ' Whole-range net per cost center from the four YTD totals; the final cell adds
                ' them across cost centers.
                Dim NI As Decimal = IncCC.YTDCostCenterTotal + ExCC.YTDCostCenterTotal + ResIncCC.YTDCostCenterTotal + ResExpCC.YTDCostCenterTotal

                NetIncome += NI

                If containsCC Then
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(NI * -1, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    HTML.Append("</td>")
                End If
            Next

            HTML.Append("<td class=""total"" align=""right"">")
            HTML.Append(FormatCurrency(NetIncome * -1, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If

    End Sub

End Class
