' Builds an HTML budget planning report for one client and a chosen set of cost centers. RunReport
' first runs a scalar query that must return a nonzero budget ID for the client and start year. It
' then calls a stored procedure that takes the cost centers as a table input plus dates, proposed
' budget IDs and start year, and fills mDSReport. RunHTMLStyleSection then starts mHTML with the
' document head and style rules, and RunHTMLReport walks the first result table to write one
' nested table per cost center, using the three Print helpers for subtotals. RunHTMLReport owns
' the running-sum arrays and passes them by reference, so each helper prints a group's figures and
' then zeroes them for the next group.
Imports CaliberData
Imports System.Windows.Forms
Imports CaliberData.DataTypeExtensions
Imports CommonObjects
Imports System.Text
Imports SharedObjects
Imports AlmeVo
Imports CommonClasses
Imports CommonClasses.Report

Imports LoggingService

''' <summary>
''' Builds the Budget Planning Report as one HTML string in mHTML. The report loop detects a new
''' cost center, account type or category by comparing each row's ID with the previous row's.
''' Rows must therefore arrive grouped by cost center, then account type, then category. A group
''' that is split across the result set prints its heading and total more than once.
''' </summary>
Public Class BudgetLPlanningReportCC
    Inherits ReportBase
    ''' <summary>
    ''' Recreated on every RunReport call. RunHTMLReport reads only its first table, so calling
    ''' RunHTMLReport on its own leaves this Nothing; the resulting exception is caught there and
    ''' returned as erMsg with False.
    ''' </summary>
    Private mDSReport As DataSet
    Private mBaseReportName As String = ""
    ''' <summary>
    ''' Holds the caller's list object itself, not a copy, so items added or removed before
    ''' RunReport change which cost centers are sent to the procedure.
    ''' </summary>
    Private mArCCS As ArrayList
    Dim mCurrentBudgetFYStartDate As Date
    Dim mCurrentBudgetFYEndDate As Date
    Dim mCurentBudgetTopDate As Date
    ''' <summary>
    ''' Both proposed IDs go only to the procedure. RunHTMLReport decides which proposal columns to
    ''' show from the BudgetIDProposedA/B and proposal-year values returned in the first result row,
    ''' not from these fields.
    ''' </summary>
    Dim miBudgetIDProposedA As Integer
    Dim miBudgetIDProposedB As Integer
    ''' <summary>
    ''' Read directly by RunHTMLReport and by every Print helper, so headings, account rows and
    ''' total rows all add or omit the same note cells and the columns stay aligned.
    ''' </summary>
    Dim mbIncludeNotes As Boolean
    Dim mStartYear As Integer

    ''' <summary>
    ''' Half, formatted as a percentage in the current culture and wrapped in literal double quotes,
    ''' so it can be dropped straight into an HTML attribute value.
    ''' </summary>
    Private standardBlankColWid As String = """" & FormatPercent(0.5) & """"

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "Budget Planning Report"
        End Get
    End Property

    ''' <summary>
    ''' The selected cost-center list must hold ComboObj items, because RunReport iterates it as
    ''' ComboObj. Any other element type throws an InvalidCastException when the report runs.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal CurrentBudgetFYStartDate As DateTime, ByVal CurrentBudgetFYEndDate As DateTime, ByVal CurentBudgetTopDate As DateTime, ByVal arSelectedCostCenterIDs As ArrayList, ByVal iBudgetIDProposedA As Integer, ByVal iBudgetIDProposedB As Integer, ByVal includeNotes As Boolean, ByVal startYear As Integer)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BudgetPlanningReport)
        ' ClientID, ClientName and ReportTitle live on ReportBase. ClientID feeds both the
        ' approval check and the procedure, ClientName becomes the first heading line of every
        ' cost center, and ReportTitle begins the second.
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mArCCS = arSelectedCostCenterIDs
        mCurrentBudgetFYStartDate = CurrentBudgetFYStartDate
        mCurrentBudgetFYEndDate = CurrentBudgetFYEndDate
        mCurentBudgetTopDate = CurentBudgetTopDate
        miBudgetIDProposedA = iBudgetIDProposedA
        miBudgetIDProposedB = iBudgetIDProposedB
        mbIncludeNotes = includeNotes
        mStartYear = startYear
    End Sub
    '******************************************************************************
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' Enter, Fault and Log bracket the whole run under one category string, and the Stopwatch
        ' supplies the elapsed milliseconds that Log writes in Finally.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim t2 As New Stopwatch
        t2.Start()

        Try
            ' A new DataSet each run keeps tables from an earlier run out of this one.
            mDSReport = New DataSet
            mBaseReportName = Me.ReportTitle

            'Check for approved budget
            Dim sSql As String = ""
            ' The check uses only the fiscal year of the current budget start date. A result
            ' of 0 means no approved budget, and the report stops before any data is fetched.
            sSql = "EXEC [CheckForApprovedBudget] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.iNull(mCurrentBudgetFYStartDate.Year, 1, True)
            ' Receives the scalar result by reference. The ID only gates the run here; it is not
            ' passed on to the report procedure.
            Dim lBudgetID As Integer = 0
            ' A failed query returns False with erMsg as the query helper left it, so the approval
            ' message below is never reached.
            If Not DT.SelectScalarInteger(sSql, lBudgetID, erMsg) Then
                Return False
            End If
            If lBudgetID = 0 Then
                erMsg = "There is no approved budget for the selected client, this report cannot be run until an approved budget is selected."
                Return False
            End If

            'table with cost centers
            Dim parm As New Generic.Dictionary(Of String, DataTable)
            ' The procedure takes the selected cost centers as a table input with a single
            ' Int32 column named ID. An empty selection still sends an empty table.
            Dim dtCostCenters As New DataTable("CostCenters")
            dtCostCenters.Columns.Add("ID", GetType(System.Int32))
            ' Each selected item's ID becomes one row. Duplicate selections produce duplicate
            ' rows, and the table is passed on as built.
            For Each sn As ComboObj In mArCCS
                dtCostCenters.Rows.Add(sn.ID)
            Next
            ' The dictionary key names the table-valued input; ExecuteSPFillWithTableInputs
            ' receives it alongside the ordinary parameter array.
            parm.Add("@CostCenterIDs", dtCostCenters)

            ' VB array bounds are inclusive, so param(6) holds seven parameters, indexes 0
            ' through 6.
            Dim param(6) As System.Data.OleDb.OleDbParameter
            param(0) = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0)
            param(1) = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, mCurrentBudgetFYStartDate, "@CurrentBudgetFYStartDate", ParameterDirection.Input, 0)
            param(2) = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, mCurrentBudgetFYEndDate, "@CurrentBudgetFYEndDate", ParameterDirection.Input, 0)
            param(3) = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, mCurentBudgetTopDate, "@CurentBudgetTopDate", ParameterDirection.Input, 0)
            param(4) = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, miBudgetIDProposedA, "@BudgetIDProposedA", ParameterDirection.Input, 0)
            param(5) = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, miBudgetIDProposedB, "@BudgetIDProposedB", ParameterDirection.Input, 0)
            param(6) = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mStartYear, "@StartYear", ParameterDirection.Input, 0)

            ' On success mDSReport holds the result tables. RunHTMLReport reads Tables(0) by
            ' column name, so the procedure's first result must carry every column it uses, such
            ' as CostCenterID, AccountTypeID, AcctCategoryID, DebitPositive and the eight amount
            ' columns.
            If Not DT.ExecuteSPFillWithTableInputs(parm, param, "[BudgetPlanningReport]", mDSReport, erMsg) Then Return False

            ' RunHTMLStyleSection assigns mHTML, while RunHTMLReport and the line below append
            ' to it. Swapping this order would discard the report body.
            If Not RunHTMLStyleSection(erMsg) Then Return False

            If Not RunHTMLReport(erMsg) Then Return False

            ' Closes the html element that RunHTMLStyleSection opened at the start of mHTML.
            mHTML &= "</body></html>"

            Return True
        Catch ex As Exception
            ' Only exceptions that escape the helpers reach this handler, because
            ' RunHTMLStyleSection and RunHTMLReport catch their own and return False. Here the
            ' exception is logged as a fault and rethrown, so the caller sees it rather than a
            ' False result.
            t2.Stop()
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t2.Stop()
            ' Runs on every exit, including each early Return False, so every call leaves one
            ' timing entry.
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t2.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function
    '******************************************************************************
    Public Overloads Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean

        Try
            ' Establish a string with the style section in it
            Dim sbHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sbHTML.Append("<head><title></title>")
            sbHTML.Append("<script language=""javascript"" type=""text/javascript""> ")

            sbHTML.Append("</script></head><body>")

            sbHTML.Append("<style type=""text/css"">")
            sbHTML.Append(vbNewLine)

            sbHTML.Append("table.headerStyle {")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("background-color: white;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("}")
            sbHTML.Append(vbNewLine)

            sbHTML.Append("table.headerStyle th {")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
            sbHTML.Append("}")
            sbHTML.Append(vbNewLine)

            sbHTML.Append("table.headerStyle td {")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            sbHTML.Append("}")
            sbHTML.Append(vbNewLine)

            ' bodyStyle is the class on each cost center's nested table, so its th and td rules
            ' govern every heading, account and total cell in the report.
            sbHTML.Append("table.bodyStyle {")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("background-color: white;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("}")
            sbHTML.Append(vbNewLine)

            sbHTML.Append("table.bodyStyle th {")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sbHTML.Append("cellpadding:0;")
            sbHTML.Append("border-style:groove;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-bottom-width:2px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-top-width:0px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-right-width:0px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-left-width:0px;}")
            sbHTML.Append(vbNewLine)

            ' header is the class on the client name, report title and blank heading rows inside
            ' each cost center's thead.
            sbHTML.Append("table.bodyStyle td.header {")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sbHTML.Append("}")
            sbHTML.Append(vbNewLine)

            sbHTML.Append("table.bodyStyle td {")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("font-family:Arial;font-size:8pt;")
            ' The mso- property marks body cells as text when this HTML is imported into a
            ' spreadsheet, so the formatted currency strings stay as written.
            sbHTML.Append("mso-number-format:\@;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("}")

            sbHTML.Append("@media print {")
            ' Makes printed output repeat thead rows on every page. This is why RunHTMLReport
            ' puts each cost center's title and column headings inside thead.
            sbHTML.Append("thead {display: table-header-group;}")
            sbHTML.Append("}")

            sbHTML.Append(vbNewLine)

            ' The groove border shows only on the top edge because the other three widths are
            ' zero, giving a rule line above the figures.
            sbHTML.Append("table.bodyStyle td.total {")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("font-family:Arial;font-size:8pt;")
            sbHTML.Append("cellpadding:0;")
            sbHTML.Append("border-style:groove;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-bottom-width:0px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-top-width:1px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-right-width:0px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-left-width:0px;}")

            sbHTML.Append("table.bodyStyle td.grand {")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("font-family:Arial;font-size:8pt;")
            sbHTML.Append("cellpadding:0;")
            sbHTML.Append("border-style:groove;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-bottom-width:0px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-top-width:1px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-right-width:0px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-left-width:0px;}")

            sbHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

            sbHTML.Append("p.BorderAround {")
            sbHTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
            sbHTML.Append("border-style:groove;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-bottom-width:2px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-top-width:1px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-right-width:2px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-left-width:1px;}")

            sbHTML.Append("p.underline {")
            sbHTML.Append("cellpadding:0;")
            sbHTML.Append("border-style:groove;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-bottom-width:2px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-top-width:0px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-right-width:0px;")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("border-left-width:0px;}")

            sbHTML.Append(vbNewLine)
            ' A paragraph with this class would start on a new printed page.
            sbHTML.Append("p.break { page-break-before: always; }")
            sbHTML.Append(vbNewLine)
            sbHTML.Append("</style>")
            sbHTML.Append(vbNewLine)
            ' Assignment rather than append, so a second run on the same object replaces the
            ' previous run's page instead of adding to it.
            mHTML = sbHTML.ToString()

        Catch ex As Exception
            ' A failure returns False with the exception message and leaves mHTML untouched,
            ' because the assignment is the last step in the Try.
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function
    '******************************************************************************
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Timed under the same category as RunReport, so one report run writes two nested timing
        ' entries.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim t2 As New Stopwatch
        t2.Start()

        Try
            ' The inner Try turns any exception while building the body into erMsg and a False
            ' result instead of rethrowing. The outer Try carries the Finally that always logs
            ' timing.
            Try
                Dim dtReport As DataTable = mDSReport.Tables(0)
                ' An empty result returns False and leaves erMsg as it was. The Finally below
                ' still logs.
                If dtReport.Rows.Count <= 0 Then Return False
                ' The approval flags and proposed budget IDs come from the first row only and
                ' apply to every cost center in the report.
                Dim bPrevious3Approved As Boolean = xNullFunctions.bNull(dtReport.Rows(0).Item("PreviousBudget3Approved"), 0, True)
                Dim bPrevious2Approved As Boolean = xNullFunctions.bNull(dtReport.Rows(0).Item("PreviousBudget2Approved"), 0, True)
                Dim bPrevious1Approved As Boolean = xNullFunctions.bNull(dtReport.Rows(0).Item("PreviousBudget1Approved"), 0, True)
                Dim iBudgetIDProposedA As Integer = xNullFunctions.iNull(dtReport.Rows(0).Item("BudgetIDProposedA"), 0, True)
                Dim iBudgetIDProposedB As Integer = xNullFunctions.iNull(dtReport.Rows(0).Item("BudgetIDProposedB"), 0, True)

                ' Dim x(8) gives nine elements, 0 through 8. Only 0 to 7 are used: 0 to 2 are
                ' previous years 3, 2 and 1. 3 is the current budget, 4 the YTD actual, 5 the
                ' projection, 6 proposed A and 7 proposed B.
                Dim dCategorySum(8) As Double
                Dim dAccountTypeSum(8) As Double
                Dim dCostCenterExpense(8) As Double
                Dim dCostCenterIncome(8) As Double
                Dim dGrandExpense(8) As Double
                Dim dGrandIncome(8) As Double

                ' -1 means no group is open yet. Group IDs in the data must never be -1, or
                ' the first group's heading would be skipped.
                Dim iPreviousCostCenterID As Integer = -1
                Dim iPreviousAccountTypeID As Integer = -1
                Dim iPreviousCategoryID As Integer = -1
                ' This count becomes the colspan of the title, group heading and spacer rows.
                ' For example, notes on with everything present gives 12. Notes off, no
                ' previous years and no proposals gives 10 - 3 - 1 - 1 = 5.
                Dim iTotalColumnCount As Integer = 10
                '+2 for notes if selected
                If mbIncludeNotes Then
                    iTotalColumnCount += 2
                End If
                '-1 for unselected budgets
                If Not bPrevious3Approved Then
                    iTotalColumnCount -= 1
                End If
                If Not bPrevious2Approved Then
                    iTotalColumnCount -= 1
                End If
                If Not bPrevious1Approved Then
                    iTotalColumnCount -= 1
                End If
                '-1 for unselected proposed budgets
                If iBudgetIDProposedA = -1 Then
                    If mbIncludeNotes Then
                        iTotalColumnCount -= 2
                    Else
                        iTotalColumnCount -= 1
                    End If
                End If
                If iBudgetIDProposedB = -1 Then
                    If mbIncludeNotes Then
                        iTotalColumnCount -= 2
                    Else
                        iTotalColumnCount -= 1
                    End If
                End If


                'Heading
                Dim sbHTML As New StringBuilder
                ' This builder holds only the report body and is appended to mHTML at the end,
                ' after the style section.
                sbHTML.AppendLine("<body>")
                ' The outer full-width table has one row per cost center, and each of those rows
                ' holds a nested table.
                sbHTML.AppendLine("<table width = ""100%"" border = ""0"">")

                ' A year of -1 hides that proposal's amount and note columns in headings, account
                ' rows and every total row. These two values are passed to every Print helper for
                ' that reason.
                Dim BudgetIDProposedAYear As Integer = xNullFunctions.iNull(dtReport.Rows(0).Item("BudgetIDProposedAYear"), 0, True)
                Dim BudgetIDProposedBYear As Integer = xNullFunctions.iNull(dtReport.Rows(0).Item("BudgetIDProposedBYear"), 0, True)

                ' Hold the names of the open account type and category, so the helpers can label a
                ' total row after the loop has already moved on to a row of the next group.
                Dim sCurrentAccountType As String
                Dim sCurrentCategoryName As String

                ' Example with rows CC1/T1/CatA, CC1/T1/CatB, CC1/T2/CatC, CC2/T1/CatA. Row 1
                ' opens CC1, T1 and CatA headings. Row 2 prints the CatA total and opens CatB. Row
                ' 3 prints the CatB and T1 totals and opens T2 and CatC. Row 4 prints the CatC, T2
                ' and CC1 totals, then opens a new table for CC2 with fresh headings. After the
                ' loop, the CC2 group totals are printed.
                For Each dr As DataRow In dtReport.Rows
                    'Cost Center
                    If iPreviousCostCenterID <> dr.Item("CostCenterID") Then
                        If iPreviousCostCenterID <> -1 Then
                            PrintCategoryTotals(sbHTML, sCurrentCategoryName, dCategorySum, bPrevious3Approved, bPrevious2Approved, bPrevious1Approved, BudgetIDProposedAYear, BudgetIDProposedBYear, iTotalColumnCount)
                            ' Resetting to -1 makes the account type and category blocks below
                            ' treat this row as the start of fresh groups, opening headings
                            ' without printing totals a second time.
                            iPreviousCategoryID = -1
                            PrintAccountTypeTotals(sbHTML, sCurrentAccountType, dAccountTypeSum, bPrevious3Approved, bPrevious2Approved, bPrevious1Approved, BudgetIDProposedAYear, BudgetIDProposedBYear, iTotalColumnCount)
                            iPreviousAccountTypeID = -1
                            PrintCostCenterTotals(sbHTML, dCostCenterIncome, dCostCenterExpense, bPrevious3Approved, bPrevious2Approved, bPrevious1Approved, BudgetIDProposedAYear, BudgetIDProposedBYear, iTotalColumnCount)
                        End If
                        ' Each cost center gets its own table inside a cell of the outer
                        ' table. PrintCostCenterTotals closes it, so each heading written here
                        ' must pair with exactly one call to that method.
                        sbHTML.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                        sbHTML.AppendLine("<thead>")
                        ' Heading cells span iTotalColumnCount, so the title lines stretch across
                        ' all visible columns.
                        sbHTML.Append("<tr><td class=""header"" colspan=""" & iTotalColumnCount.ToString & """>")
                        sbHTML.Append(HtmlText(ClientName))
                        sbHTML.AppendLine("</th></tr>")
                        sbHTML.Append("<tr><td class=""header""  colspan=""" & iTotalColumnCount.ToString & """>")
                        ' The cost center title joins the report title with the CostCenterName of
                        ' that cost center's first row.
                        sbHTML.Append(HtmlText(Me.ReportTitle) & " - " & HtmlText(dr.Item("CostCenterName")))
                        sbHTML.Append("</th></tr>")
                        sbHTML.Append("<tr><td class=""header""  colspan=""" & iTotalColumnCount.ToString & """>")
                        sbHTML.AppendLine("</td></tr>")
                        sbHTML.AppendLine("<tr>")
                        ' A blank first heading cell keeps the column headings over the amount
                        ' columns rather than over the account name column.
                        sbHTML.AppendLine("<td>&nbsp;</td>") 'Account Number/Account Name
                        If bPrevious3Approved Then 'Previous Actual Budget 3
                            ' Year labels are read from the first row of each cost center, so
                            ' headings follow the returned data rather than the constructor's
                            ' dates.
                            sbHTML.AppendLine("<th align=""center"">" & dr.Item("PreviousBudget3Year") & " Actual Year-End</th>")
                        End If
                        If bPrevious2Approved Then 'Previous Actual Budget 2
                            sbHTML.AppendLine("<th align=""center"">" & dr.Item("PreviousBudget2Year") & " Actual Year-End</th>")
                        End If
                        If bPrevious1Approved Then 'Previous Actual Budget 1
                            sbHTML.AppendLine("<th align=""center"">" & dr.Item("PreviousBudget1Year") & " Actual Year-End</th>")
                        End If
                        sbHTML.AppendLine("<th align=""center"">" & dr.Item("CurrentBudgetYear") & " Budget Year-End</th>")
                        ' The "thru" date comes from the result column, not from the top date
                        ' passed to the constructor.
                        sbHTML.AppendLine("<th align=""center"">" & dr.Item("CurrentBudgetYear") & " YTD Actual Thru " & xNullFunctions.dNull(dr.Item("CurentActualBudgetTopDate"), 0, True).ToShortDateString & "</th>")
                        sbHTML.AppendLine("<th align=""center"">" & dr.Item("CurrentBudgetYear") & " Projections Year-End</th>")
                        ' Headings, account rows and all three kinds of total rows test the same
                        ' conditions in the same order, which keeps each cell under its heading.
                        ' Adding or moving a column means changing all of these places.
                        If BudgetIDProposedAYear <> -1 Then
                            sbHTML.AppendLine("<th align=""center"">" & dr.Item("BudgetIDProposedAYear") & " Budget A Proposed</th>")
                            If mbIncludeNotes Then
                                sbHTML.AppendLine("<th align=""center"">" & dr.Item("BudgetIDProposedAYear") & " Budget A Proposed Notes</th>")
                            End If
                        End If
                        If BudgetIDProposedBYear <> -1 Then
                            sbHTML.AppendLine("<th align=""center"">" & dr.Item("BudgetIDProposedBYear") & " Budget B Proposed</th>")
                            If mbIncludeNotes Then
                                sbHTML.AppendLine("<th align=""center"">" & dr.Item("BudgetIDProposedBYear") & " Budget B Proposed Notes</th>")
                            End If
                        End If
                        sbHTML.AppendLine("</tr>")
                        sbHTML.AppendLine("</thead>")
                        ' Recorded only after the heading is written, so later rows with the same
                        ' CostCenterID stay inside this table.
                        iPreviousCostCenterID = dr.Item("CostCenterID")
                    End If
                    'Account Type
                    If iPreviousAccountTypeID <> dr.Item("AccountTypeID") Then
                        If iPreviousAccountTypeID <> -1 Then
                            ' The category total is written before the account type total, so the
                            ' rows close innermost first.
                            If iPreviousCategoryID <> dr.Item("AcctCategoryID") Then
                                PrintCategoryTotals(sbHTML, sCurrentCategoryName, dCategorySum, bPrevious3Approved, bPrevious2Approved, bPrevious1Approved, BudgetIDProposedAYear, BudgetIDProposedBYear, iTotalColumnCount)
                                ' Setting -1 makes the category block below open a heading for the
                                ' new row.
                                iPreviousCategoryID = -1
                            End If
                            PrintAccountTypeTotals(sbHTML, sCurrentAccountType, dAccountTypeSum, bPrevious3Approved, bPrevious2Approved, bPrevious1Approved, BudgetIDProposedAYear, BudgetIDProposedBYear, iTotalColumnCount)
                        End If
                        iPreviousAccountTypeID = dr.Item("AccountTypeID")

                        sCurrentAccountType = dr.Item("AccountType")
                        sbHTML.AppendLine("<tr>")
                        ' Account type headings are bold and category headings underlined, and
                        ' both span the full width through iTotalColumnCount.
                        sbHTML.AppendLine("<td colspan=""" & iTotalColumnCount & """><b>" & HtmlText(dr.Item("AccountType")) & "</b></td>")
                        sbHTML.AppendLine("</tr>")
                    End If
                    'Category
                    If iPreviousCategoryID <> dr.Item("AcctCategoryID") Then
                        If iPreviousCategoryID <> -1 Then
                            PrintCategoryTotals(sbHTML, sCurrentCategoryName, dCategorySum, bPrevious3Approved, bPrevious2Approved, bPrevious1Approved, BudgetIDProposedAYear, BudgetIDProposedBYear, iTotalColumnCount)
                        End If
                        iPreviousCategoryID = dr.Item("AcctCategoryID")

                        sCurrentCategoryName = dr.Item("CategoryName")
                        sbHTML.AppendLine("<tr>")
                        sbHTML.AppendLine("<td colspan=""" & iTotalColumnCount & """><u>" & HtmlText(dr.Item("CategoryName")) & "</u></td>")
                        sbHTML.AppendLine("</tr>")
                    End If
                    'Account Number/Account Name
                    sbHTML.AppendLine("<tr>")
                    ' Every row writes one account line, whether or not it also opened a group.
                    sbHTML.AppendLine("<td>" & HtmlText(dr.Item("AccountNumber")) & " - " & HtmlText(dr.Item("AccountName")) & "</td>")
                    If bPrevious3Approved Then
                        ' FormatCurrency with two decimals uses the current culture, so 1234.5
                        ' shows as $1,234.50 under en-US.
                        sbHTML.Append("<td align=""right"">" & FormatCurrency(dr.Item("PreviousActualBudget3"), 2) & "</td>")
                    End If
                    If bPrevious2Approved Then
                        sbHTML.Append("<td align=""right"">" & FormatCurrency(dr.Item("PreviousActualBudget2"), 2) & "</td>")
                    End If
                    If bPrevious1Approved Then
                        sbHTML.Append("<td align=""right"">" & FormatCurrency(dr.Item("PreviousActualBudget1"), 2) & "</td>")
                    End If
                    ' The current budget, YTD actual and projection cells are always written,
                    ' which is why the column count never subtracts for them.
                    sbHTML.Append("<td align=""right"">" & FormatCurrency(dr.Item("CurrentYearBudget"), 2) & "</td>")
                    sbHTML.Append("<td align=""right"">" & FormatCurrency(dr.Item("CurrentYearActualBudget"), 2) & "</td>")
                    sbHTML.Append("<td align=""right"">" & FormatCurrency(dr.Item("CurrentYearProjectedBudget"), 2) & "</td>")
                    If BudgetIDProposedAYear <> -1 Then
                        sbHTML.Append("<td align=""right"">" & FormatCurrency(dr.Item("BudgetProposedA"), 2) & "</td>")
                        If mbIncludeNotes Then
                            sbHTML.Append("<td align=""left"">" & HtmlText(dr.Item("BudgetProposedANote")) & "</td>")
                        End If
                    End If
                    If BudgetIDProposedBYear <> -1 Then
                        sbHTML.Append("<td align=""right"">" & FormatCurrency(dr.Item("BudgetProposedB"), 2) & "</td>")
                        If mbIncludeNotes Then
                            sbHTML.Append("<td align=""left"">" & HtmlText(dr.Item("BudgetProposedBNote")) & "</td>")
                        End If
                    End If
                    sbHTML.Append("</tr>")
                    'Running totals
                    dCategorySum(0) += dr.Item("PreviousActualBudget3")
                    dCategorySum(1) += dr.Item("PreviousActualBudget2")
                    dCategorySum(2) += dr.Item("PreviousActualBudget1")
                    dCategorySum(3) += dr.Item("CurrentYearBudget")
                    dCategorySum(4) += dr.Item("CurrentYearActualBudget")
                    dCategorySum(5) += dr.Item("CurrentYearProjectedBudget")
                    dCategorySum(6) += dr.Item("BudgetProposedA")
                    dCategorySum(7) += dr.Item("BudgetProposedB")

                    ' Account type sums grow in step with category sums but are zeroed only when
                    ' the account type closes, so the type total covers all of its categories. For
                    ' example, categories totaling 100.00 and 50.00 give an account type total of
                    ' 150.00.
                    dAccountTypeSum(0) += dr.Item("PreviousActualBudget3")
                    dAccountTypeSum(1) += dr.Item("PreviousActualBudget2")
                    dAccountTypeSum(2) += dr.Item("PreviousActualBudget1")
                    dAccountTypeSum(3) += dr.Item("CurrentYearBudget")
                    dAccountTypeSum(4) += dr.Item("CurrentYearActualBudget")
                    dAccountTypeSum(5) += dr.Item("CurrentYearProjectedBudget")
                    dAccountTypeSum(6) += dr.Item("BudgetProposedA")
                    dAccountTypeSum(7) += dr.Item("BudgetProposedB")
                    'Cost Center Totals - Income or Expense
                    If dr.Item("DebitPositive") = True Then
                        dCostCenterIncome(0) += dr.Item("PreviousActualBudget3")
                        dCostCenterIncome(1) += dr.Item("PreviousActualBudget2")
                        dCostCenterIncome(2) += dr.Item("PreviousActualBudget1")
                        dCostCenterIncome(3) += dr.Item("CurrentYearBudget")
                        dCostCenterIncome(4) += dr.Item("CurrentYearActualBudget")
                        dCostCenterIncome(5) += dr.Item("CurrentYearProjectedBudget")
                        dCostCenterIncome(6) += dr.Item("BudgetProposedA")
                        dCostCenterIncome(7) += dr.Item("BudgetProposedB")
                    Else
                        dCostCenterExpense(0) += dr.Item("PreviousActualBudget3")
                        dCostCenterExpense(1) += dr.Item("PreviousActualBudget2")
                        dCostCenterExpense(2) += dr.Item("PreviousActualBudget1")
                        dCostCenterExpense(3) += dr.Item("CurrentYearBudget")
                        dCostCenterExpense(4) += dr.Item("CurrentYearActualBudget")
                        dCostCenterExpense(5) += dr.Item("CurrentYearProjectedBudget")
                        dCostCenterExpense(6) += dr.Item("BudgetProposedA")
                        dCostCenterExpense(7) += dr.Item("BudgetProposedB")
                    End If
                Next
                ' After the last row, the final category, account type and cost center are
                ' still open and are closed here in the same innermost-first order. The
                ' earlier empty-result check guarantees the current names were set.
                PrintCategoryTotals(sbHTML, sCurrentCategoryName, dCategorySum, bPrevious3Approved, bPrevious2Approved, bPrevious1Approved, BudgetIDProposedAYear, BudgetIDProposedBYear, iTotalColumnCount)
                PrintAccountTypeTotals(sbHTML, sCurrentAccountType, dAccountTypeSum, bPrevious3Approved, bPrevious2Approved, bPrevious1Approved, BudgetIDProposedAYear, BudgetIDProposedBYear, iTotalColumnCount)
                PrintCostCenterTotals(sbHTML, dCostCenterIncome, dCostCenterExpense, bPrevious3Approved, bPrevious2Approved, bPrevious1Approved, BudgetIDProposedAYear, BudgetIDProposedBYear, iTotalColumnCount)

                ' Closes the outer table; each nested table was already closed by its
                ' PrintCostCenterTotals call.
                sbHTML.AppendLine("</table>")

                sbHTML.AppendLine("</body>")

                ' Appended after the style section that RunReport wrote first. A failure before
                ' this line leaves mHTML holding only that section.
                mHTML &= sbHTML.ToString

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            ' Reached only by exceptions thrown outside the inner Try; they are logged as a fault
            ' and rethrown.
            t2.Stop()
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t2.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t2.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes a category total row whose cells mirror the account row layout. Blank note cells
    ''' keep the proposal columns aligned when notes are included. It then writes a spacer row
    ''' and zeroes slots 0 to 7 so the next category starts from nothing.
    ''' </summary>
    Private Sub PrintCategoryTotals(ByRef HTML As StringBuilder, ByVal sCurrentCategoryName As String, ByRef dCategorySum() As Double, ByVal bPrevious3Approved As Boolean, ByVal bPrevious2Approved As Boolean, ByVal bPrevious1Approved As Boolean, ByVal iBudgetIDProposedAYear As Integer, ByVal iBudgetIDProposedBYear As Integer, ByVal totalColumnCount As Integer)

        ' Appends go to the caller's StringBuilder, so rows appear in the order in which the
        ' report loop calls the helpers.
        HTML.AppendLine("<tr>")
        ' Only category totals use the total class, which draws the top border above the
        ' figures.
        HTML.AppendLine("<td class=""total""><u>Total " & HtmlText(sCurrentCategoryName) & "</u></td>")
        If bPrevious3Approved Then
            ' Each cell reads the slot that RunHTMLReport filled for the same column, so the cell
            ' order here must follow the heading order.
            HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(dCategorySum(0), 2) & "</td>")
        End If
        If bPrevious2Approved Then
            HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(dCategorySum(1), 2) & "</td>")
        End If
        If bPrevious1Approved Then
            HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(dCategorySum(2), 2) & "</td>")
        End If
        HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(dCategorySum(3), 2) & "</td>")
        HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(dCategorySum(4), 2) & "</td>")
        HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(dCategorySum(5), 2) & "</td>")
        If iBudgetIDProposedAYear <> -1 Then
            HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(dCategorySum(6), 2) & "</td>")
            If mbIncludeNotes Then
                ' Note columns have no total, so a blank cell holds their place. Without it, the B
                ' total would shift left under the A notes heading.
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        If iBudgetIDProposedBYear <> -1 Then
            HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(dCategorySum(7), 2) & "</td>")
            If mbIncludeNotes Then
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        HTML.AppendLine("</tr>")
        ' The spacer spans the full width computed in RunHTMLReport.
        HTML.AppendLine("<tr><td colspan=""" & totalColumnCount & """>&nbsp;</td></tr>")

        ' Zeroing here is what separates one category's sum from the next. Skipping it would
        ' carry amounts into the following group. Slot 8 is never touched.
        For i As Integer = 0 To 7
            dCategorySum(i) = 0
        Next i
    End Sub

    ''' <summary>
    ''' Writes an account type total row with the same column layout as the category total,
    ''' without the total class border. It then writes a spacer row and zeroes slots 0 to 7 for
    ''' the next account type.
    ''' </summary>
    Private Sub PrintAccountTypeTotals(ByRef HTML As StringBuilder, ByVal sCurrentAccountType As String, ByRef dAccountTypeSum() As Double, ByVal bPrevious3Approved As Boolean, ByVal bPrevious2Approved As Boolean, ByVal bPrevious1Approved As Boolean, ByVal iBudgetIDProposedAYear As Integer, ByVal iBudgetIDProposedBYear As Integer, ByVal totalColumnCount As Integer)

        HTML.AppendLine("<tr>")
        HTML.AppendLine("<td><u>Total " & HtmlText(sCurrentAccountType) & "</u></td>")
        If bPrevious3Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dAccountTypeSum(0), 2) & "</td>")
        End If
        If bPrevious2Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dAccountTypeSum(1), 2) & "</td>")
        End If
        If bPrevious1Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dAccountTypeSum(2), 2) & "</td>")
        End If
        HTML.Append("<td align=""right"">" & FormatCurrency(dAccountTypeSum(3), 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(dAccountTypeSum(4), 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(dAccountTypeSum(5), 2) & "</td>")
        If iBudgetIDProposedAYear <> -1 Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dAccountTypeSum(6), 2) & "</td>")
            If mbIncludeNotes Then
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        If iBudgetIDProposedBYear <> -1 Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dAccountTypeSum(7), 2) & "</td>")
            If mbIncludeNotes Then
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        HTML.AppendLine("</tr>")
        HTML.AppendLine("<tr><td colspan=""" & totalColumnCount & """>&nbsp;</td></tr>")

        ' Zeroed after printing, so the next account type starts its sums at zero.
        For i As Integer = 0 To 7
            dAccountTypeSum(i) = 0
        Next i
    End Sub

    ''' <summary>
    ''' Writes the Total Income, Total Expense and Operating Net Income rows for one cost
    ''' center. It closes that cost center's nested table and zeroes both arrays so the next
    ''' cost center starts from nothing.
    ''' </summary>
    Private Sub PrintCostCenterTotals(ByRef HTML As StringBuilder, ByRef dCostCenterExpense() As Double, ByRef dCostCenterIncome() As Double, ByVal bPrevious3Approved As Boolean, ByVal bPrevious2Approved As Boolean, ByVal bPrevious1Approved As Boolean, ByVal iBudgetIDProposedAYear As Integer, ByVal iBudgetIDProposedBYear As Integer, ByVal totalColumnCount As Integer)
        'Income
        HTML.AppendLine("<tr>")
        HTML.AppendLine("<td><b>Total Income</b></td>")
        If bPrevious3Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(0), 2) & "</td>")
        End If
        If bPrevious2Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(1), 2) & "</td>")
        End If
        If bPrevious1Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(2), 2) & "</td>")
        End If
        HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(3), 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(4), 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(5), 2) & "</td>")
        If iBudgetIDProposedAYear <> -1 Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(6), 2) & "</td>")
            If mbIncludeNotes Then
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        If iBudgetIDProposedBYear <> -1 Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(7), 2) & "</td>")
            If mbIncludeNotes Then
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        HTML.AppendLine("</tr>")
        ' Spacer rows separate the three summary lines of each cost center.
        HTML.AppendLine("<tr><td colspan=""" & totalColumnCount & """>&nbsp;</td></tr>")

        'Expense
        HTML.AppendLine("<tr>")
        HTML.AppendLine("<td><b>Total Expense</b></td>")
        If bPrevious3Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterExpense(0), 2) & "</td>")
        End If
        If bPrevious2Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterExpense(1), 2) & "</td>")
        End If
        If bPrevious1Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterExpense(2), 2) & "</td>")
        End If
        HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterExpense(3), 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterExpense(4), 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterExpense(5), 2) & "</td>")
        If iBudgetIDProposedAYear <> -1 Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterExpense(6), 2) & "</td>")
            If mbIncludeNotes Then
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        If iBudgetIDProposedBYear <> -1 Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterExpense(7), 2) & "</td>")
            If mbIncludeNotes Then
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        HTML.AppendLine("</tr>")
        HTML.AppendLine("<tr><td colspan=""" & totalColumnCount & """>&nbsp;</td></tr>")

        'Operating Net Income
        HTML.AppendLine("<tr>")
        HTML.AppendLine("<td><b>Operating Net Income</b></td>")
        If bPrevious3Approved Then
            ' Each net figure is dCostCenterIncome minus dCostCenterExpense for the same slot.
            ' For example, 1,000.00 income and 750.00 expense show as 250.00. A larger expense
            ' gives a negative amount in the current culture's currency format.
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(0) - dCostCenterExpense(0), 2) & "</td>")
        End If
        If bPrevious2Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(1) - dCostCenterExpense(1), 2) & "</td>")
        End If
        If bPrevious1Approved Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(2) - dCostCenterExpense(2), 2) & "</td>")
        End If
        HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(3) - dCostCenterExpense(3), 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(4) - dCostCenterExpense(4), 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(5) - dCostCenterExpense(5), 2) & "</td>")
        If iBudgetIDProposedAYear <> -1 Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(6) - dCostCenterExpense(6), 2) & "</td>")
            If mbIncludeNotes Then
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        If iBudgetIDProposedBYear <> -1 Then
            HTML.Append("<td align=""right"">" & FormatCurrency(dCostCenterIncome(7) - dCostCenterExpense(7), 2) & "</td>")
            If mbIncludeNotes Then
                HTML.Append("<td align=""left"">&nbsp;</td>")
            End If
        End If
        HTML.AppendLine("</tr>")
        ' This closes the table opened at the cost center heading in RunHTMLReport.
        HTML.AppendLine("</table>")

        ' Both arrays are zeroed only after the net row, because the net row reads both.
        For i As Integer = 0 To 7
            dCostCenterExpense(i) = 0
            dCostCenterIncome(i) = 0
        Next i
        ' Written after the nested table closes, so this spacer lands in the outer table between
        ' cost centers.
        HTML.AppendLine("<tr><td colspan=""" & totalColumnCount & """>&nbsp;</td></tr>")
    End Sub

    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into empty text instead of throwing, so
    ''' missing notes render as blank cells. Encoding keeps names and notes containing &lt; or
    ''' &amp; from being read as markup.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As Object) As String
        ' HtmlEncode also escapes double quotes, so the result can go inside attribute values as
        ' well as cell text.
        Return System.Net.WebUtility.HtmlEncode(Convert.ToString(value))
    End Function
End Class
