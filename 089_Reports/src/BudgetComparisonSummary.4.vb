' Builds the HTML page for the budget comparison summary and stores it in mHTML. When a report
' definition (mURD) is present, the column layout, widths and date bands come from its visible
' columns; otherwise a fixed layout is written with an inline style sheet and a column count
' driven by mVarianceType. Both paths build one StringBuilder in the same order: the page header,
' the income and expense sections, the operating net income line, the optional reserve sections
' with their own net line, and the total net income line. Section builders report failure through
' their return value and erMsg, which stops the build before mHTML is assigned. MethodTimeLogger
' records entry, faults and elapsed time around the whole run.
Imports System.Text
Imports LoggingService

Partial Public Class BudgetComparisonSummary
    Inherits CommonClasses.ReportBase
#Region "Global Variable Declarations"
#End Region
    ''' <summary>
    ''' Returns True only after one of the two paths has assigned mHTML as its last step, so an
    ''' early False return skips that assignment and leaves the reason in erMsg. Exceptions in the
    ''' report-definition path are logged as faults and rethrown, while exceptions in the
    ''' fixed-layout path become erMsg and a False return.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The method handle and the stopwatch feed MethodTimeLogger: Enter here, Fault on a
        ' rethrown exception, and the elapsed milliseconds in the Finally block, which also runs
        ' on every early Return False.
        Dim thisMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(thisMethod, "Shared.Report Execution", True)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        ' These three options are passed unchanged to every AddPrimaryObjSection call in both
        ' paths. They are set to True here and again inside the Try, so every section is built
        ' with the same settings.
        Dim wPrintZero As Boolean = True
        Dim wPrintSubTotals As Boolean = True
        Dim wIncGlNums As Boolean = True
        ' The width strings carry their own double-quote characters around the percentage, for
        ' example the text "25%" including the quotes.
        Dim cLeftColPerWid As String
        Dim dataColumnNormWid As String
        Dim totalColumns As Integer
        ' Positions in URDVisibleColumns of the first unbroken run of period columns (symStart to
        ' symEnd) and of YTD columns (symStartYTD to symEndYTD). A value of -1 means no such
        ' column was found, and no loop index ever equals -1.
        Dim symStart As Integer
        Dim symEnd As Integer
        ' True only while the scan is still inside the first period run. A column of any other
        ' non-blank type clears it, so period columns that appear later cannot stretch the band.
        Dim periodColHeaderFound As Boolean
        Dim symStartYTD As Integer
        Dim symEndYTD As Integer
        Dim YTDColHeaderFound As Boolean
        Dim YTDDateColProcessed As Boolean
        Dim PeriodDateColProcessed As Boolean
        Dim bothPeriodYTDColumnsExist As Boolean
        ' Type of the most recent non-blank header column, reused as the class of any blank
        ' columns that follow it.
        Dim lastColHead As UserReportDefinition.ColumnTypes
        Dim colBldr As StringBuilder
        Try
            wPrintZero = True
            wPrintSubTotals = True
            wIncGlNums = True

            If mURD IsNot Nothing Then
                ' Only a non-empty report name replaces ReportTitle. Otherwise the title already
                ' held by the object is kept and written in both the page title and the header
                ' row.
                If mURD.ReportName <> "" Then
                    Me.ReportTitle = mURD.ReportName
                End If

                'write out column format info
                totalColumns = mURD.VisibleColumnCount
                cLeftColPerWid = """25%"""
                ' The space left after the 25% label column and 0.5% for each blank column is
                ' shared by the other normal columns, with one subtracted for the label column.
                ' Example: 2 blanks and 9 normal columns give (75 - 1) / 8 = 9.25, then 0.0925
                ' after dividing by 100, which FormatPercent with 0 digits renders as 9%.
                dataColumnNormWid = """" & FormatPercent(((75 - (mURD.VisibleBlankColumnCount * 0.5)) / (mURD.VisibleNormColumnCount - 1)) / 100, 0).ToString & """"
                ' standardBlankColWid is a class-level field set here and read by the header-row
                ' loop. It gives each blank column the same half percent that the formula above
                ' subtracts per blank.
                standardBlankColWid = """.5%"""
                ' Runs before any column is walked, so both the group scan and the header row see
                ' the columns as they are after this call.
                mURD.SortColumns()
                colBldr = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                colBldr.Append(vbCrLf)
                colBldr.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                colBldr.Append(vbCrLf)
                colBldr.Append("<head><title>")
                colBldr.Append(vbCrLf)
                colBldr.Append(ReportTitle)
                colBldr.Append(vbCrLf)
                colBldr.Append("</title>")
                colBldr.Append(vbCrLf)
                ' fPrint hides the elements with ids lPrint and lClose while window.print runs, so
                ' they stay off the printed page, then shows them again.
                colBldr.Append("<script language=""javascript"" type=""text/javascript""> ")
                colBldr.Append(vbCrLf)
                colBldr.Append("function fPrint()")
                colBldr.Append(vbCrLf)
                colBldr.Append("{")
                colBldr.Append(vbCrLf)
                colBldr.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                colBldr.Append(vbCrLf)
                colBldr.Append(" document.all.lClose.style.visibility = ""hidden"";")
                colBldr.Append(vbCrLf)
                colBldr.Append(" window.print();")
                colBldr.Append(vbCrLf)
                colBldr.Append(" document.all.lPrint.style.visibility = ""visible"";")
                colBldr.Append(vbCrLf)
                colBldr.Append(" document.all.lClose.style.visibility = ""visible"";")
                colBldr.Append(vbCrLf)
                colBldr.Append("}")
                colBldr.Append(vbCrLf)
                colBldr.Append("</script>")
                colBldr.Append(vbCrLf)
                colBldr.Append("</head><body>")
                colBldr.Append(vbCrLf)
                ' The report-definition path takes its style sheet from BuildStyleSection. The
                ' fixed path below writes its own style sheet instead.
                colBldr.Append(BuildStyleSection(mURD, True, 0))

                colBldr.Append("<table width = ""100%"" border = ""0"">")
                colBldr.Append(vbCrLf)
                colBldr.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                colBldr.Append(vbCrLf)
                colBldr.Append("<thead>")
                ' Each page-header row spans totalColumns, the count of visible columns, so the
                ' client name, title and posting period sit across the full table width.
                colBldr.Append("<tr><td class=""header"" colspan=""" & totalColumns.ToString & """>")
                colBldr.Append(ClientName)
                colBldr.Append("</th></tr>")
                colBldr.Append(vbCrLf)
                colBldr.Append("<tr><td class=""header""  colspan=""" & totalColumns.ToString & """>")
                colBldr.Append(ReportTitle)
                colBldr.Append("</th></tr>")
                colBldr.Append(vbCrLf)
                colBldr.Append("<tr><td class=""header""  colspan=""" & totalColumns.ToString & """>")
                'add posting period
                colBldr.Append(mPostingStart.ToShortDateString)
                colBldr.Append(" - ")
                colBldr.Append(mPostingEnd.ToShortDateString)
                colBldr.Append("</td></tr>")
                colBldr.Append(vbCrLf)
                ' An empty spacer row separates the page header from the date bands and column
                ' headings.
                colBldr.Append("<tr><td>&nbsp;</td></tr>")
                colBldr.Append(vbCrLf)
                ' Resets the markers before scanning. The scan finds where the period band and the
                ' YTD band must start and end so the band row can merge those columns into one
                ' cell each.
                symStart = -1
                symEnd = -1
                periodColHeaderFound = False
                symStartYTD = -1
                symEndYTD = -1
                YTDColHeaderFound = False
                ' Example of the scan over Description, PeriodActual, PeriodBudget, Blank,
                ' PeriodVariance, Blank, YTDActual, YTDBudget, YTDVariance, Other: the period run
                ' becomes 1 to 4, the YTD run becomes 6 to 8, and Other ends the YTD run.
                For Each xCol As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                    If xCol.Include Then
                        ' A period column clears the YTD flag, which ends any YTD run. The first
                        ' period column sets both start and end to its own position, and later
                        ' period columns move only the end, and only while the run is still
                        ' unbroken.
                        If (xCol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual) Or (xCol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget) Or (xCol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance) Or (xCol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent) Then
                            YTDColHeaderFound = False
                            If symStart = -1 Then
                                periodColHeaderFound = True
                                ' IndexOf returns the column's position among all entries of
                                ' URDVisibleColumns, including entries whose Include is False,
                                ' which this scan skips.
                                symStart = mURD.URDVisibleColumns.IndexOf(xCol)
                                symEnd = mURD.URDVisibleColumns.IndexOf(xCol)
                            Else
                                If periodColHeaderFound Then
                                    'keep incrementing sym end for each row until we find something that is not a variance bygl
                                    symEnd = mURD.URDVisibleColumns.IndexOf(xCol)
                                End If
                            End If
                        ElseIf (xCol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual) Or (xCol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget) Or (xCol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance) Or (xCol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent) Then
                            ' The YTD branch mirrors the period branch: it ends any period run and
                            ' opens or extends the first YTD run.
                            periodColHeaderFound = False
                            If symStartYTD = -1 Then
                                YTDColHeaderFound = True
                                symStartYTD = mURD.URDVisibleColumns.IndexOf(xCol)
                                symEndYTD = mURD.URDVisibleColumns.IndexOf(xCol)
                            Else
                                If YTDColHeaderFound Then
                                    'keep incrementing sym end for each row until we find something that is not a variance bygl
                                    symEndYTD = mURD.URDVisibleColumns.IndexOf(xCol)
                                End If
                            End If
                        ElseIf (xCol.ColumnType = UserReportDefinition.ColumnTypes.Blank) Then
                            'nothing2do
                        Else
                            ' Any other column type ends both runs, so a second group of the same
                            ' kind later in the list is never banded. Only the first run of each
                            ' kind gets a date cell.
                            periodColHeaderFound = False
                            YTDColHeaderFound = False
                        End If
                    End If
                Next
                PeriodDateColProcessed = False
                YTDDateColProcessed = False
                bothPeriodYTDColumnsExist = False
                ' The flag is set when at least one group was found. With neither group, no band
                ' row is written and the column headings follow the spacer row directly.
                If symStart <> -1 Or symStartYTD <> -1 Then
                    bothPeriodYTDColumnsExist = True
                End If
                ' PeriodDateColProcessed is False at this point, so the band row is written
                ' when the layout holds a period group or a YTD group.
                If PeriodDateColProcessed Or bothPeriodYTDColumnsExist Then
                    colBldr.Append("<tr>")
                    colBldr.Append(vbCrLf)
                    ' Walks every position and writes one cell per position, with each band cell
                    ' covering its whole run. With runs 1 to 4 and 6 to 8 over 10 columns, the row
                    ' is a filler, a colspan-4 cell, a filler, a colspan-3 cell and a filler,
                    ' which adds up to 10 columns.
                    For i As Integer = 0 To mURD.VisibleColumnCount - 1
                        Dim bContinueWithDateColumn As Boolean = True
                        If i = symStart Then
                            PeriodDateColProcessed = True
                            ' The colspan is end minus start plus one. For example, symStart 1 and
                            ' symEnd 4 give 4, so the posting-period dates sit over all four
                            ' period columns.
                            colBldr.Append("<td align=""center"" colspan=""" & ((symEnd - symStart) + 1).ToString & """ >" & "<p class=""BorderAround"">")
                            colBldr.Append(mPostingStart.ToShortDateString)
                            colBldr.Append(" - ")
                            colBldr.Append(mPostingEnd.ToShortDateString)
                            colBldr.Append("</p>")
                            colBldr.Append("</td>")
                            bContinueWithDateColumn = False
                        End If
                        ' No filler is written at the last position of a run because the spanning
                        ' cell already covers it. A one-column run has the same start and end, and
                        ' its cell is still written once at the start check.
                        If i = symEnd Then
                            PeriodDateColProcessed = False
                            bContinueWithDateColumn = False
                        End If

                        If i = symStartYTD Then
                            YTDDateColProcessed = True
                            ' The YTD band runs from the fiscal-year start date (mFYStartDate) to
                            ' the posting end date, while the period band runs from the posting
                            ' start date.
                            colBldr.Append("<td align=""center"" colspan=""" & ((symEndYTD - symStartYTD) + 1).ToString & """ >" & "<p class=""BorderAround"">")
                            colBldr.Append(mFYStartDate.ToShortDateString)
                            colBldr.Append(" - ")
                            colBldr.Append(mPostingEnd.ToShortDateString)
                            colBldr.Append("</p>")
                            colBldr.Append("</td>")
                            colBldr.Append(vbCrLf)
                            bContinueWithDateColumn = False
                        End If
                        If i = symEndYTD Then
                            YTDDateColProcessed = False
                            bContinueWithDateColumn = False
                        End If

                        If bContinueWithDateColumn Then
                            ' Positions strictly inside a run are already covered by the spanning
                            ' cell. When a run was not found, its -1 bounds make both comparisons
                            ' false for every index.
                            If i > symStart And i < symEnd Then
                                bContinueWithDateColumn = False
                            End If
                            If i > symStartYTD And i < symEndYTD Then
                                bContinueWithDateColumn = False
                            End If

                        End If
                        ' Every position outside both runs gets an empty cell, so the columns
                        ' after each band stay aligned with the headings below.
                        If bContinueWithDateColumn Then
                            colBldr.Append("<td>&nbsp;</td>")
                            colBldr.Append(vbCrLf)
                        End If
                    Next
                    colBldr.Append("</tr>")
                    colBldr.Append(vbCrLf)
                End If

                ' Starts as Blank, so blank columns before the first real column take the class
                ' name Blank.
                lastColHead = UserReportDefinition.ColumnTypes.Blank
                colBldr.Append("<tr>")
                For Each xCol As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                    If xCol.Include Then
                        If xCol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            lastColHead = xCol.ColumnType
                        Else
                            ' The display text is overwritten on the URDCol object itself, so the
                            ' column in mURD keeps the non-breaking space after this call.
                            xCol.DisplayName = "&nbsp;"
                        End If
                        ' The class text is the name of the enum member, for example
                        ' BudgetComparisonYTDActual. Blank columns get the blank width and all
                        ' other columns get the computed data width.
                        colBldr.Append("<th class=""" & lastColHead.ToString & """ width=""" & IIf(xCol.ColumnType = UserReportDefinition.ColumnTypes.Blank, standardBlankColWid, dataColumnNormWid) & """ align=""" & xCol.HeaderAlign & """>")
                        colBldr.Append(xCol.DisplayName)
                        colBldr.Append("</th>")
                        colBldr.Append(vbCrLf)
                    End If
                Next xCol
                colBldr.Append("</tr>")
                colBldr.Append(vbCrLf)
                colBldr.Append("</thead>")
                colBldr.Append(vbCrLf)

                ' Each section call returns False on failure and the method returns at once,
                ' leaving the half-built page unused. The callee receives erMsg to carry the
                ' reason back.
                If Not AddPrimaryObjSection(mIncome, colBldr, cLeftColPerWid, dataColumnNormWid, totalColumns, Nothing, Nothing, wIncGlNums, wPrintZero, wPrintSubTotals, erMsg) Then

                    Return False
                End If

                If Not AddPrimaryObjSection(mExpense, colBldr, cLeftColPerWid, dataColumnNormWid, totalColumns, Nothing, Nothing, wIncGlNums, wPrintZero, wPrintSubTotals, erMsg) Then

                    Return False
                End If

                ' Operating net income is written right after the two operating sections and is
                ' based on mIncome and mExpense only.
                AddNetIncomeLine(colBldr, mIncome, mExpense, "Operating Net Income", Nothing)
                ' The reserve block and its net line appear when either reserve group has items. A
                ' reserve group with no items is skipped, but the reserve net line is still
                ' written from both groups.
                If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                    colBldr.Append("<tr><td>&nbsp;</td></tr>")
                    colBldr.Append(vbCrLf)
                    If mReserveIncome.HasItems Then
                        If Not AddPrimaryObjSection(mReserveIncome, colBldr, cLeftColPerWid, dataColumnNormWid, totalColumns, Nothing, Nothing, wIncGlNums, wPrintZero, wPrintSubTotals, erMsg) Then

                            Return False
                        End If
                    End If
                    If mReserveExpense.HasItems Then
                        If Not AddPrimaryObjSection(mReserveExpense, colBldr, cLeftColPerWid, dataColumnNormWid, totalColumns, Nothing, Nothing, wIncGlNums, wPrintZero, wPrintSubTotals, erMsg) Then

                            Return False
                        End If
                    End If

                    AddNetIncomeLine(colBldr, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                End If
                colBldr.Append("<tr><td>&nbsp;</td></tr>")
                colBldr.Append(vbCrLf)

                ' The total net income line receives all four groups, operating and reserve, and
                ' is always written, even when the reserve block was skipped.
                AddTotalNetIncomeLine(colBldr, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
                colBldr.Append("</td></tr></table>")
                colBldr.Append(vbCrLf)
                colBldr.Append("</td></tr></table>")
                colBldr.Append(vbCrLf)
                colBldr.Append("</body></html>")
                colBldr.Append(vbCrLf)
                ' Assigned only after every section succeeded, so mHTML never holds a partial page
                ' from this path.
                mHTML = colBldr.ToString
            Else
                ' Exceptions in the fixed layout are caught here and become erMsg with a False
                ' return. They never reach the outer Catch, so they are neither logged as faults
                ' nor rethrown.
                Try
                    colBldr = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<head><title></title>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<script language=""javascript"" type=""text/javascript""> ")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("</script>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("</head>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<body>")
                    colBldr.Append(vbCrLf)
                    ' The style sheet is written inline because this path does not call
                    ' BuildStyleSection. The class names it defines (header, total, grand,
                    ' BorderAround) are the ones the markup in this path and the section builders
                    ' can use.
                    colBldr.Append("<style type=""text/css"">")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("table.headerStyle {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("background-color: white;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("table.headerStyle th {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-family:Arial;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-size:10pt;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-weight:bold;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("table.headerStyle td {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-family:Arial;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-size:9pt;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-weight:bold;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("text-align:center;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("table.bodyStyle {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("background-color: white;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-spacing:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("cellpadding:0;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("table.bodyStyle th {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-family:Arial;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-size:8pt;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-weight:bold;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("cellpadding:0;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-color:black;border-style:solid;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-bottom-width:2px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-top-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-right-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-left-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("table.bodyStyle td.header {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-family:Arial;font-size:10pt; ")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-weight:bold;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("text-align:center;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("table.bodyStyle td {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-family:Arial;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-size:8pt;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-spacing:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("cellpadding:0;")
                    colBldr.Append(vbCrLf)
                    ' The mso-number-format rule asks spreadsheet programs that open this HTML to
                    ' keep cell contents as text instead of reformatting them as numbers or dates.
                    colBldr.Append("mso-number-format:\@;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    ' Showing thead as a table header group repeats the client, title, date bands
                    ' and column headings on each printed page.
                    colBldr.Append("@media print {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("thead {display: table-header-group;}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("table.bodyStyle td.total {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-family:Arial;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-size:8pt;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("cellpadding:0;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-color:black;border-style:solid;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-bottom-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-top-width:1px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-right-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-left-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("table.bodyStyle td.grand {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-family:Arial;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-size:8pt;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("cellpadding:0;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-color:black;border-style:solid;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-bottom-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-top-width:1px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-right-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-left-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("p {font-size:10pt;}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("p.big {font-size:11pt; font-style:bold}")
                    colBldr.Append(vbCrLf)
                    ' BorderAround styles the boxed date-band cells above the period and YTD
                    ' column groups.
                    colBldr.Append("p.BorderAround {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-family:Arial;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("font-size:8pt;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("text-align:center;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-color:black;border-style:solid;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-bottom-width:2px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-top-width:1px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-right-width:2px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-left-width:1px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("p.underline {")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("cellpadding:0;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-color:black;border-style:solid;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-bottom-width:2px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-top-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-right-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("border-left-width:0px;")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("}")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("</style>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<table width = ""100%"" border = ""0"">")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                    colBldr.Append(vbCrLf)
                    ' Counts the heading cells written below. A label cell, Actual, Budget, one
                    ' variance cell, a spacer cell, Actual, Budget, one variance cell and Annual
                    ' Budget make 9. With Both, each group has a Variance and a Percent cell,
                    ' which makes 11.
                    totalColumns = 9 + IIf(mVarianceType = VarianceTypes.Both, 2, 0)
                    ' The fixed layout uses fixed widths instead of the widths computed from a
                    ' report definition.
                    cLeftColPerWid = """25%"""
                    dataColumnNormWid = """8%"""
                    colBldr.Append("<thead>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<tr><td class=""header"" colspan=""" & totalColumns.ToString & """>")
                    colBldr.Append(ClientName)
                    colBldr.Append("</td></tr>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<tr><td class=""header""  colspan=""" & totalColumns.ToString & """>")
                    colBldr.Append(ReportTitle)
                    colBldr.Append("</td></tr>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<tr><td class=""header""  colspan=""" & totalColumns.ToString & """>")
                    'add posting period
                    colBldr.Append(mPostingStart.ToShortDateString)
                    colBldr.Append(" - ")
                    colBldr.Append(mPostingEnd.ToShortDateString)
                    colBldr.Append("</td></tr>")
                    colBldr.Append(vbCrLf)


                    ' The band row leaves an empty cell over the label column. It then spans 3
                    ' columns (4 with Both) for the period group, leaves an empty cell over the
                    ' spacer, and spans the same width for the YTD group. No cell is written over
                    ' Annual Budget.
                    colBldr.Append("<tr><td></td>")
                    colBldr.Append(vbCrLf)

                    ' Three columns are Actual, Budget and one variance heading. Both adds the
                    ' second heading, which matches the extra cell counted in totalColumns.
                    colBldr.Append("<td align=""center"" colspan=""" & (3 + IIf(mVarianceType = VarianceTypes.Both, 1, 0)).ToString & """ >" & "<p class=""BorderAround"">")
                    colBldr.Append(mPostingStart.ToShortDateString)
                    colBldr.Append(" - ")
                    colBldr.Append(mPostingEnd.ToShortDateString)

                    colBldr.Append("</p></td>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<td></td>")
                    colBldr.Append(vbCrLf)

                    colBldr.Append("<td align=""center"" colspan=""" & (3 + IIf(mVarianceType = VarianceTypes.Both, 1, 0)).ToString & """ >" & "<p class=""BorderAround"">")
                    ' As in the definition path, the YTD band starts at the fiscal-year start date
                    ' and ends at the posting end date.
                    colBldr.Append(mFYStartDate.ToShortDateString)
                    colBldr.Append(" - ")
                    colBldr.Append(mPostingEnd.ToShortDateString)

                    colBldr.Append("</p></td>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("</tr>")
                    colBldr.Append(vbCrLf)


                    ' The heading cells line up with the band row above: the label cell, then the
                    ' period group, the spacer cell, the YTD group and finally Annual Budget.
                    colBldr.Append("<tr>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<td>&nbsp;</td>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<th align=""right"">Actual</th>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<th align=""right"">Budget</th>")
                    colBldr.Append(vbCrLf)

                    ' Amount writes only Variance, Percent writes only Percent, and Both writes
                    ' both headings. This is why Both widens each group by one column.
                    Select Case mVarianceType
                        Case VarianceTypes.Amount
                            colBldr.Append("<th align=""right"">Variance</th>")
                            colBldr.Append(vbCrLf)
                        Case VarianceTypes.Percent
                            colBldr.Append("<th align=""right"">Percent</th>")
                            colBldr.Append(vbCrLf)
                        Case VarianceTypes.Both
                            colBldr.Append("<th align=""right"">Variance</th>")
                            colBldr.Append(vbCrLf)
                            colBldr.Append("<th align=""right"">Percent</th>")
                            colBldr.Append(vbCrLf)

                    End Select
                    colBldr.Append("<td>&nbsp;</td>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<th align=""right"">Actual</th>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("<th align=""right"">Budget</th>")
                    colBldr.Append(vbCrLf)

                    Select Case mVarianceType
                        Case VarianceTypes.Amount
                            colBldr.Append("<th align=""right"">Variance</th>")
                            colBldr.Append(vbCrLf)
                        Case VarianceTypes.Percent
                            colBldr.Append("<th align=""right"">Percent</th>")
                            colBldr.Append(vbCrLf)
                        Case VarianceTypes.Both
                            colBldr.Append("<th align=""right"">Variance</th>")
                            colBldr.Append(vbCrLf)
                            colBldr.Append("<th align=""right"">Percent</th>")
                            colBldr.Append(vbCrLf)

                    End Select
                    ' Annual Budget is the last heading and sits outside both date bands.
                    colBldr.Append("<th align=""right"">Annual Budget</th>")
                    colBldr.Append(vbCrLf)

                    colBldr.Append("</tr>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("</thead>")
                    colBldr.Append(vbCrLf)

                    ' The section sequence matches the definition path, but here it uses the fixed
                    ' widths and the totalColumns computed from mVarianceType.
                    If Not AddPrimaryObjSection(mIncome, colBldr, cLeftColPerWid, dataColumnNormWid, totalColumns, Nothing, Nothing, wIncGlNums, wPrintZero, wPrintSubTotals, erMsg) Then

                        Return False
                    End If


                    If Not AddPrimaryObjSection(mExpense, colBldr, cLeftColPerWid, dataColumnNormWid, totalColumns, Nothing, Nothing, wIncGlNums, wPrintZero, wPrintSubTotals, erMsg) Then

                        Return False
                    End If

                    AddNetIncomeLine(colBldr, mIncome, mExpense, "Operating Net Income", Nothing)

                    ' As above, the reserve block appears when either reserve group has items, and
                    ' its net line is written from both groups.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        colBldr.Append("<tr><td>&nbsp;</td></tr>")
                        colBldr.Append(vbCrLf)


                        If mReserveIncome.HasItems Then
                            If Not AddPrimaryObjSection(mReserveIncome, colBldr, cLeftColPerWid, dataColumnNormWid, totalColumns, Nothing, Nothing, wIncGlNums, wPrintZero, wPrintSubTotals, erMsg) Then

                                Return False
                            End If
                        End If
                        If mReserveExpense.HasItems Then
                            If Not AddPrimaryObjSection(mReserveExpense, colBldr, cLeftColPerWid, dataColumnNormWid, totalColumns, Nothing, Nothing, wIncGlNums, wPrintZero, wPrintSubTotals, erMsg) Then

                                Return False
                            End If
                        End If

                        AddNetIncomeLine(colBldr, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)

                    End If

                    'write out last line
                    colBldr.Append("<tr><td>&nbsp;</td></tr>")
                    colBldr.Append(vbCrLf)

                    ' The total net income line again combines the operating and reserve groups
                    ' and closes the body before the outer layout table ends.
                    AddTotalNetIncomeLine(colBldr, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
                    colBldr.Append("</table>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("</td></tr></table>")
                    colBldr.Append(vbCrLf)
                    colBldr.Append("</body></html>")
                    colBldr.Append(vbCrLf)
                    ' Like the definition path, this path assigns mHTML only after every section
                    ' has succeeded.
                    mHTML = colBldr.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False

                End Try
            End If

            ' Reached only when one path finished and assigned mHTML. The Finally block still runs
            ' before control returns.
            Return True


        Catch ex As Exception
            ' The fault is logged with the method handle before Throw rethrows the same exception,
            ' keeping its original stack trace for the caller.
            MethodTimeLogger.Fault(thisMethod, ex)
            Throw
        Finally
            ' Runs on success, on each early Return False and on a rethrown exception, so every
            ' call logs its elapsed time under the same category it entered with.
            methodTimer.Stop()
            MethodTimeLogger.Log(thisMethod, methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
