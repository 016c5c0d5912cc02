' Builds the budget comparison report as one HTML page and stores it in mHTML for the caller. When
' a user report definition is present, the layout comes from its visible columns. A scan finds the
' first unbroken run of period columns and the first of year-to-date columns. A band row then puts
' a date-range cell over each run, and a heading row names each included column. Without a
' definition, a fixed layout is written with an inline stylesheet, and mVarianceType sets its
' column count. Both layouts then pass the same income, expense and reserve objects, in the same
' order, to AddPrimaryObjSection and the net income line helpers.
Imports System.Text
Imports CommonClasses
Imports Common_Objects
Imports LoggingService

Partial Public Class BudgetComparisonReport
    Inherits ReportBase

    ''' <summary>
    ''' Returns True once mHTML holds the finished page. Returns False when a section helper reports
    ''' failure or when the fallback layout throws, and in those cases mHTML keeps its earlier value
    ''' and erMsg carries the reason. Exceptions raised while building the definition-driven layout
    ''' are not caught here and reach the caller.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The logger is disposed however the block is left, including the early Return False exits
        ' and rethrown exceptions.
        Using New MethodTimeLogger("RunHTMLReport", "Shared.Report Execution")
            Try
                ' These three flags are set True here and handed to every AddPrimaryObjSection
                ' call in both layouts.
                Dim CanFunctionTotal As Boolean = True
                Dim CanHeader As Boolean = True
                Dim CanSubTotal As Boolean = True

                ' The definition-driven layout; the Else branch further down writes the fixed
                ' fallback layout.
                If mURD Is Nothing = False Then

                    ' An empty report name keeps whatever title the report already has.
                    If mURD.ReportName <> "" Then Me.ReportTitle = mURD.ReportName
                    ' colCount is used as the colspan that stretches each title row across the
                    ' full table width.
                    Dim colCount As Integer = mURD.VisibleColumnCount
                    Dim descColFormat As String = """25%"""
                    ' Width of each normal column: the 25% description width leaves 75%, half a
                    ' percent is removed per blank column to match standardBlankColWid, and the
                    ' rest is divided over VisibleNormColumnCount minus one. Example: 2 blank and
                    ' 9 normal columns give (75 - 1) / 8 = 9.25, divided by 100 is 0.0925, which
                    ' FormatPercent with no decimals writes as 9%, then wrapped in quote
                    ' characters.
                    Dim standardColWid As String = """" & FormatPercent(((75R - Math.Round(mURD.VisibleBlankColumnCount * 0.5R, 2)) / (mURD.VisibleNormColumnCount - 1)) / 100, 0).ToString & """"
                    ' standardBlankColWid is a class field, set here before the heading row reads
                    ' it.
                    standardBlankColWid = """.5%"""

                    ' Sorting happens before any walk over the columns, so the index scan, the
                    ' band row and the heading row all see the same column order.
                    mURD.SortColumns()
                    ' The builder starts with the ReportHTMLHeader text, so the html element is
                    ' written after it.
                    Dim html As New System.Text.StringBuilder(ReportHTMLHeader)
                    html.Append(ControlChars.NewLine)
                    html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    html.Append(ControlChars.NewLine)
                    html.Append("<head><title>")
                    html.Append(ControlChars.NewLine)
                    html.Append(Me.ReportTitle)
                    html.Append(ControlChars.NewLine)
                    html.Append("</title>")
                    html.Append(ControlChars.NewLine)
                    ' fPrint hides the elements with ids lPrint and lClose, prints the window,
                    ' then shows them again so they stay off the printed page.
                    html.Append("<script language=""javascript"" type=""text/javascript""> ")
                    html.Append(ControlChars.NewLine)
                    html.Append("function fPrint()")
                    html.Append(ControlChars.NewLine)
                    html.Append("{")
                    html.Append(ControlChars.NewLine)
                    html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    html.Append(ControlChars.NewLine)
                    html.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    html.Append(ControlChars.NewLine)
                    html.Append(" window.print();")
                    html.Append(ControlChars.NewLine)
                    html.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    html.Append(ControlChars.NewLine)
                    html.Append(" document.all.lClose.style.visibility = ""visible"";")
                    html.Append(ControlChars.NewLine)
                    html.Append("}")
                    html.Append(ControlChars.NewLine)
                    html.Append("</script>")
                    html.Append(ControlChars.NewLine)
                    html.Append("</head><body>")
                    html.Append(ControlChars.NewLine)

                    ' The stylesheet for this layout comes from Functions.BuildStyleSection and is
                    ' written just inside the body, ahead of the tables.
                    html.Append(Functions.BuildStyleSection(mURD, True, 0))

                    ' An outer full-width table wraps the bodyStyle table that carries every
                    ' report row; both are closed by the two closing sequences at the end of this
                    ' branch.
                    html.Append("<table width = ""100%"" border = ""0"">")
                    html.Append(ControlChars.NewLine)
                    html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    html.Append(ControlChars.NewLine)

                    ' The three title rows, the spacer, the band row and the column headings all
                    ' sit inside the table head.
                    html.Append("<thead>")

                    ' Three title rows, each spanning colCount columns: client name, report title
                    ' and posting date range.
                    html.Append("<tr><td class=""header"" colspan=""")
                    html.Append(colCount.ToString)
                    html.Append(""">")
                    html.Append(ClientName)
                    html.Append("</th></tr>")
                    html.Append(ControlChars.NewLine)
                    html.Append("<tr><td class=""header""  colspan=""")
                    html.Append(colCount.ToString)
                    html.Append(""">")
                    html.Append(ReportTitle)
                    html.Append("</th></tr>")
                    html.Append(ControlChars.NewLine)
                    html.Append("<tr><td class=""header""  colspan=""")
                    html.Append(colCount.ToString)
                    html.Append(""">")
                    ' ToShortDateString follows the current culture, so the date format depends on
                    ' the machine running the report.
                    html.Append(mPostingStart.ToShortDateString())
                    html.Append(" - ")
                    html.Append(mPostingEnd.ToShortDateString())
                    html.Append("</td></tr>")
                    html.Append(ControlChars.NewLine)
                    ' Empty spacer row between the titles and the date bands.
                    html.Append("<tr><td>&nbsp;</td></tr>")
                    html.Append(ControlChars.NewLine)

                    ' Run markers for the period and year-to-date column groups. A value of -1
                    ' means no such column was found, and the In flags record whether the current
                    ' run is still open during the scan.
                    Dim PeriodStart As Integer = -1
                    Dim PeriodEnd As Integer = -1
                    Dim InPeriod As Boolean = False

                    Dim FYStart As Integer = -1
                    Dim FYEnd As Integer = -1
                    Dim InFY As Boolean = False

                    ' Finds the first unbroken run of period columns and the first of year-to-date
                    ' columns, by position in URDVisibleColumns. Blank columns do not break a run;
                    ' any other column type does. Example: Description, PeriodActual,
                    ' PeriodBudget, Blank, PeriodVariance, Blank, YTDActual, YTDBudget,
                    ' YTDVariance at positions 0 to 8 give PeriodStart 1, PeriodEnd 4, FYStart 6
                    ' and FYEnd 8.
                    For Each uc As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                        ' Columns with Include False are passed over by the scan but still occupy
                        ' positions in the list that IndexOf counts.
                        If uc.Include Then
                            If uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent Then
                                ' A period column closes any open year-to-date run, so
                                ' year-to-date columns after it cannot move FYEnd.
                                InFY = False
                                ' The first period column opens the run, with start and end both
                                ' on its own position.
                                If PeriodStart = -1 Then
                                    InPeriod = True
                                    PeriodStart = mURD.URDVisibleColumns.IndexOf(uc)
                                    PeriodEnd = mURD.URDVisibleColumns.IndexOf(uc)
                                Else
                                    ' Once the run has been closed, later period columns are
                                    ' ignored, so only the first run gets a band.
                                    If InPeriod = True Then PeriodEnd = mURD.URDVisibleColumns.IndexOf(uc)
                                End If
                            ElseIf uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent Then
                                ' Mirror of the period case: a year-to-date column closes the
                                ' period run, and only the first year-to-date run is recorded.
                                InPeriod = False
                                If FYStart = -1 Then
                                    InFY = True
                                    FYStart = mURD.URDVisibleColumns.IndexOf(uc)
                                    FYEnd = mURD.URDVisibleColumns.IndexOf(uc)
                                Else
                                    If InFY = True Then FYEnd = mURD.URDVisibleColumns.IndexOf(uc)
                                End If
                            ElseIf uc.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                            Else
                                ' Any other non-blank column closes both runs. The empty Blank
                                ' branch above leaves the flags unchanged, which is how a blank
                                ' inside a run joins its span, as position 3 does in the example.
                                InPeriod = False
                                InFY = False
                            End If
                        End If
                    Next

                    ' The flags are cleared because the band row loop reuses them while it writes
                    ' cells.
                    InPeriod = False
                    InFY = False
                    ' footerFY decides whether the band row is written at all.
                    Dim footerFY As Boolean = False
                    ' FYEnd is set whenever FYStart is, so this is true exactly when a
                    ' year-to-date run or a period run exists.
                    If (FYStart <> -1 And FYEnd <> -1) Or PeriodStart <> -1 Then footerFY = True

                    ' InPeriod is always False here, so the band row is written when a
                    ' year-to-date run or a period run was found.
                    If InPeriod = True Or footerFY = True Then
                        ' Band row: one cell per column position, except that each run is covered
                        ' by a single cell whose colspan is the run length.
                        html.Append("<tr>")
                        html.Append(ControlChars.NewLine)
                        ' Trace for the example: position 0 gets an empty cell; 1 writes the
                        ' period cell spanning 4; 2 and 3 lie inside the run and 4 is its end, so
                        ' they write nothing; 5 gets an empty cell; 6 writes the year-to-date cell
                        ' spanning 3; 7 and 8 write nothing. That totals nine columns of width.
                        For i As Integer = 0 To mURD.VisibleColumnCount - 1
                            ' DO_Continue stays True only for positions that neither start, end
                            ' nor lie inside a run, and only those get an empty cell.
                            Dim DO_Continue As Boolean = True
                            If i = PeriodStart Then
                                InPeriod = True
                                html.Append("<td align=""center"" colspan=""")
                                ' The span covers every column of the run. In the example
                                ' above this is (4 - 1) + 1 = 4.
                                html.Append((PeriodEnd - PeriodStart) + 1)
                                html.Append(""" ><p class=""BorderAround"">")
                                html.Append(mPostingStart.ToShortDateString())
                                html.Append(" - ")
                                html.Append(mPostingEnd.ToShortDateString())
                                html.Append("</p></td>")
                                DO_Continue = False
                            End If
                            ' The end position writes nothing because the start cell's colspan
                            ' already covers it. A one-column run has start equal to end and still
                            ' gets its cell from the check above.
                            If i = PeriodEnd Then
                                InPeriod = False
                                DO_Continue = False
                            End If
                            ' The year-to-date band runs from mFYStartDate to the posting end,
                            ' while the period band uses the posting start.
                            If i = FYStart Then
                                InFY = True
                                html.Append("<td align=""center"" colspan=""")
                                html.Append((FYEnd - FYStart) + 1)
                                html.Append(""" ><p class=""BorderAround"">")
                                html.Append(mFYStartDate.ToShortDateString())
                                html.Append(" - ")
                                html.Append(mPostingEnd.ToShortDateString())
                                html.Append("</p></td>")
                                html.Append(ControlChars.NewLine)
                                DO_Continue = False
                            End If
                            If i = FYEnd Then
                                InFY = False
                                DO_Continue = False
                            End If
                            ' The interior test applies only to positions that are not already a
                            ' boundary. With a marker at -1, i < -1 never holds, so a missing
                            ' group hides no column.
                            If DO_Continue = True Then
                                If i > PeriodStart And i < PeriodEnd Then DO_Continue = False
                                If i > FYStart And i < FYEnd Then DO_Continue = False
                            End If
                            If DO_Continue = True Then
                                html.Append("<td>&nbsp;</td>")
                                html.Append(ControlChars.NewLine)

                            End If
                        Next
                        html.Append("</tr>")
                        html.Append(ControlChars.NewLine)
                    End If

                    ' Heading row. lastCtype holds the last non-blank column type, so a blank
                    ' column takes its CSS class from the column before it, and a leading blank
                    ' gets the class Blank. In the example, position 3 gets
                    ' BudgetComparisonPeriodBudget and position 5 gets
                    ' BudgetComparisonPeriodVariance.
                    Dim lastCtype As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    html.Append("<tr>")
                    For Each uc As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                        If uc.Include Then
                            If uc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                lastCtype = uc.ColumnType
                            Else
                                ' This writes the non-breaking space into the column object's own
                                ' DisplayName, so the change stays on the definition after the
                                ' report is built.
                                uc.DisplayName = "&nbsp;"
                            End If
                            html.Append("<th class=""")
                            ' The class name is the enum member's name as returned by ToString.
                            html.Append(lastCtype.ToString)
                            html.Append(""" width=""")
                            ' Blank columns get the fixed standardBlankColWid; every other column
                            ' gets the computed standardColWid.
                            html.Append(IIf(uc.ColumnType = UserReportDefinition.ColumnTypes.Blank, standardBlankColWid, standardColWid))
                            html.Append(""" align=""")
                            html.Append(uc.HeaderAlign)
                            html.Append(""">")
                            html.Append(uc.DisplayName)
                            html.Append("</th>")
                            html.Append(ControlChars.NewLine)
                        End If
                    Next
                    html.Append("</tr>")
                    html.Append(ControlChars.NewLine)

                    html.Append("</thead>")
                    html.Append(ControlChars.NewLine)

                    ' Sections are written in a fixed order: operating income, operating expense,
                    ' their net line, the optional reserve block, then the grand total. A False
                    ' from AddPrimaryObjSection stops the build at once. erMsg is passed through
                    ' so the helper can fill it, and mHTML is left untouched.
                    If Not AddPrimaryObjSection(mIncome, html, descColFormat, standardColWid, colCount, Nothing, Nothing, CanSubTotal, CanFunctionTotal, CanHeader, erMsg) Then Return False
                    If Not AddPrimaryObjSection(mExpense, html, descColFormat, standardColWid, colCount, Nothing, Nothing, CanSubTotal, CanFunctionTotal, CanHeader, erMsg) Then Return False

                    ' Operating Net Income is computed from mIncome and mExpense only.
                    AddNetIncomeLine(html, mIncome, mExpense, "Operating Net Income", Nothing)

                    ' The reserve block, with its spacer row and Reserve Net Income line, is
                    ' written only when either reserve object has items. Each reserve section is
                    ' then written only if that object has items itself.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        html.Append("<tr><td>&nbsp;</td></tr>")
                        html.Append(ControlChars.NewLine)
                        If mReserveIncome.HasItems Then
                            If Not AddPrimaryObjSection(mReserveIncome, html, descColFormat, standardColWid, colCount, Nothing, Nothing, CanSubTotal, CanFunctionTotal, CanHeader, erMsg) Then Return False
                        End If
                        If mReserveExpense.HasItems Then
                            If Not AddPrimaryObjSection(mReserveExpense, html, descColFormat, standardColWid, colCount, Nothing, Nothing, CanSubTotal, CanFunctionTotal, CanHeader, erMsg) Then Return False
                        End If
                        AddNetIncomeLine(html, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                    End If

                    html.Append("<tr><td>&nbsp;</td></tr>")
                    html.Append(ControlChars.NewLine)
                    ' The total line takes all four objects and is written whether or not the
                    ' reserve block appeared.
                    AddTotalNetIncomeLine(html, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)

                    html.Append("</td></tr></table>")
                    html.Append(ControlChars.NewLine)
                    html.Append("</td></tr></table>")
                    html.Append(ControlChars.NewLine)
                    html.Append("</body></html>")
                    html.Append(ControlChars.NewLine)

                    ' mHTML is assigned only after the whole page is built, so any earlier exit
                    ' leaves it unchanged.
                    mHTML = html.ToString

                Else
                    ' Fallback with no definition: a fixed column set and its own stylesheet.
                    ' Exceptions here become erMsg and a False return.
                    Try

                        Dim html As New StringBuilder(ReportHTMLHeader)
                        html.Append(ControlChars.NewLine)
                        html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                        html.Append(ControlChars.NewLine)
                        html.Append("<head><title></title>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<script language=""javascript"" type=""text/javascript""> ")
                        html.Append(ControlChars.NewLine)
                        html.Append("</script>")
                        html.Append(ControlChars.NewLine)
                        html.Append("</head>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<body>")
                        html.Append(ControlChars.NewLine)

                        ' The stylesheet is written inline in the body. It defines the header,
                        ' total, grand, BorderAround and underline classes used by the title rows,
                        ' the band cells and the row helpers.
                        html.Append("<style type=""text/css"">")
                        html.Append(ControlChars.NewLine)
                        html.Append("table.headerStyle {")
                        html.Append(ControlChars.NewLine)
                        html.Append("background-color: white;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("table.headerStyle th {")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-family:Arial;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-size:10pt;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-weight:bold;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("table.headerStyle td {")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-family:Arial;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-size:9pt;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-weight:bold;")
                        html.Append(ControlChars.NewLine)
                        html.Append("text-align:center;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("table.bodyStyle {")
                        html.Append(ControlChars.NewLine)
                        html.Append("background-color: white;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-spacing:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("cellpadding:0;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-collapse:collapse;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("table.bodyStyle th {")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-family:Arial;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-size:8pt;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-weight:bold;")
                        html.Append(ControlChars.NewLine)
                        html.Append("cellpadding:0;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-color:black;border-style:solid;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-bottom-width:2px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-top-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-right-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-left-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("table.bodyStyle td.header {")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-family:Arial;font-size:10pt; ")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-weight:bold;")
                        html.Append(ControlChars.NewLine)
                        html.Append("text-align:center;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("table.bodyStyle td {")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-family:Arial;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-size:8pt;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-spacing:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("cellpadding:0;")
                        html.Append(ControlChars.NewLine)
                        ' mso-number-format with \@ makes Excel treat the cell contents as text
                        ' when this HTML is opened there.
                        html.Append("mso-number-format:\@;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        ' In print, table-header-group makes the thead repeat at the top of each
                        ' printed page.
                        html.Append("@media print {")
                        html.Append(ControlChars.NewLine)
                        html.Append("thead {display: table-header-group;}")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("table.bodyStyle td.total {")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-family:Arial;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-size:8pt;")
                        html.Append(ControlChars.NewLine)
                        html.Append("cellpadding:0;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-color:black;border-style:solid;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-bottom-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-top-width:1px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-right-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-left-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("table.bodyStyle td.grand {")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-family:Arial;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-size:8pt;")
                        html.Append(ControlChars.NewLine)
                        html.Append("cellpadding:0;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-color:black;border-style:solid;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-bottom-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-top-width:1px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-right-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-left-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("p {font-size:10pt;}")
                        html.Append(ControlChars.NewLine)
                        html.Append("p.big {font-size:11pt; font-style:bold}")
                        html.Append(ControlChars.NewLine)
                        ' BorderAround draws the box around the two date-range band cells written
                        ' below.
                        html.Append("p.BorderAround {")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-family:Arial;")
                        html.Append(ControlChars.NewLine)
                        html.Append("font-size:8pt;")
                        html.Append(ControlChars.NewLine)
                        html.Append("text-align:center;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-color:black;border-style:solid;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-bottom-width:2px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-top-width:1px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-right-width:2px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-left-width:1px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("p.underline {")
                        html.Append(ControlChars.NewLine)
                        html.Append("cellpadding:0;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-color:black;border-style:solid;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-bottom-width:2px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-top-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-right-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("border-left-width:0px;")
                        html.Append(ControlChars.NewLine)
                        html.Append("}")
                        html.Append(ControlChars.NewLine)
                        html.Append("</style>")
                        html.Append(ControlChars.NewLine)

                        html.Append("<table width = ""100%"" border = ""0"">")
                        html.Append(ControlChars.NewLine)
                        html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                        html.Append(ControlChars.NewLine)

                        ' The columns are description, Actual, Budget, one variance column,
                        ' spacer, Actual, Budget, one variance column and Annual Budget, which is
                        ' 9. Both adds a second variance column to each group, giving 11.
                        Dim colCount As Integer = 9 + IIf(mVarianceType = VarianceTypes.Both, 2, 0)
                        Dim descColFormat As String = """25%"""
                        ' Fixed 8% width for each figure column, passed to the section helpers in
                        ' place of the computed width.
                        Dim standardColWid As String = """8%"""

                        html.Append("<thead>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<tr><td class=""header"" colspan=""")
                        html.Append(colCount.ToString)
                        html.Append(""">")
                        html.Append(ClientName)
                        html.Append("</td></tr>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<tr><td class=""header""  colspan=""")
                        html.Append(colCount.ToString)
                        html.Append(""">")
                        html.Append(ReportTitle)
                        html.Append("</td></tr>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<tr><td class=""header""  colspan=""")
                        html.Append(colCount.ToString)
                        html.Append(""">")
                        html.Append(mPostingStart.ToShortDateString())
                        html.Append(" - ")
                        html.Append(mPostingEnd.ToShortDateString())
                        html.Append("</td></tr>")
                        html.Append(ControlChars.NewLine)
                        ' Band row: an empty description cell, the period band, an empty spacer
                        ' cell, then the year-to-date band. Each span is 3, or 4 with Both,
                        ' matching the Actual, Budget and variance headings beneath it. Nothing is
                        ' written above Annual Budget.
                        html.Append("<tr><td></td>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<td align=""center"" colspan=""")
                        html.Append(3 + IIf(mVarianceType = VarianceTypes.Both, 1, 0))
                        html.Append(""" ><p class=""BorderAround"">")
                        html.Append(mPostingStart.ToShortDateString())
                        html.Append(" - ")
                        html.Append(mPostingEnd.ToShortDateString())
                        html.Append("</p></td>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<td></td>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<td align=""center"" colspan=""")
                        html.Append(3 + IIf(mVarianceType = VarianceTypes.Both, 1, 0))
                        html.Append(""" ><p class=""BorderAround"">")
                        html.Append(mFYStartDate.ToShortDateString())
                        html.Append(" - ")
                        html.Append(mPostingEnd.ToShortDateString())
                        html.Append("</p></td>")
                        html.Append(ControlChars.NewLine)
                        html.Append("</tr>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<tr>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<td>&nbsp;</td>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<th align=""right"">Actual</th>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<th align=""right"">Budget</th>")
                        html.Append(ControlChars.NewLine)
                        ' Amount and Percent each add one heading and Both adds two, which keeps
                        ' the heading count equal to colCount.
                        Select Case mVarianceType
                            Case VarianceTypes.Amount
                                html.Append("<th align=""right"">Variance</th>")
                                html.Append(ControlChars.NewLine)
                            Case VarianceTypes.Percent
                                html.Append("<th align=""right"">Percent</th>")
                                html.Append(ControlChars.NewLine)
                            Case VarianceTypes.Both
                                html.Append("<th align=""right"">Variance</th>")
                                html.Append(ControlChars.NewLine)
                                html.Append("<th align=""right"">Percent</th>")
                                html.Append(ControlChars.NewLine)
                        End Select
                        html.Append("<td>&nbsp;</td>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<th align=""right"">Actual</th>")
                        html.Append(ControlChars.NewLine)
                        html.Append("<th align=""right"">Budget</th>")
                        html.Append(ControlChars.NewLine)
                        Select Case mVarianceType
                            Case VarianceTypes.Amount
                                html.Append("<th align=""right"">Variance</th>")
                                html.Append(ControlChars.NewLine)
                            Case VarianceTypes.Percent
                                html.Append("<th align=""right"">Percent</th>")
                                html.Append(ControlChars.NewLine)
                            Case VarianceTypes.Both
                                html.Append("<th align=""right"">Variance</th>")
                                html.Append(ControlChars.NewLine)
                                html.Append("<th align=""right"">Percent</th>")
                                html.Append(ControlChars.NewLine)
                        End Select
                        html.Append("<th align=""right"">Annual Budget</th>")
                        html.Append(ControlChars.NewLine)
                        html.Append("</tr>")
                        html.Append(ControlChars.NewLine)
                        html.Append("</thead>")
                        html.Append(ControlChars.NewLine)

                        ' Same section order and failure handling as the definition-driven layout,
                        ' but with the fixed widths.
                        If Not AddPrimaryObjSection(mIncome, html, descColFormat, standardColWid, colCount, Nothing, Nothing, CanSubTotal, CanFunctionTotal, CanHeader, erMsg) Then Return False
                        If Not AddPrimaryObjSection(mExpense, html, descColFormat, standardColWid, colCount, Nothing, Nothing, CanSubTotal, CanFunctionTotal, CanHeader, erMsg) Then Return False

                        AddNetIncomeLine(html, mIncome, mExpense, "Operating Net Income", Nothing)

                        If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                            html.Append("<tr><td>&nbsp;</td></tr>")
                            html.Append(ControlChars.NewLine)
                            If mReserveIncome.HasItems Then
                                If Not AddPrimaryObjSection(mReserveIncome, html, descColFormat, standardColWid, colCount, Nothing, Nothing, CanSubTotal, CanFunctionTotal, CanHeader, erMsg) Then Return False
                            End If
                            If mReserveExpense.HasItems Then
                                If Not AddPrimaryObjSection(mReserveExpense, html, descColFormat, standardColWid, colCount, Nothing, Nothing, CanSubTotal, CanFunctionTotal, CanHeader, erMsg) Then Return False
                            End If
                            AddNetIncomeLine(html, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                        End If

                        html.Append("<tr><td>&nbsp;</td></tr>")
                        html.Append(ControlChars.NewLine)
                        AddTotalNetIncomeLine(html, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)

                        ' Closes the bodyStyle table, then the wrapper's row and table.
                        html.Append("</table>")
                        html.Append(ControlChars.NewLine)
                        html.Append("</td></tr></table>")
                        html.Append(ControlChars.NewLine)
                        html.Append("</body></html>")
                        html.Append(ControlChars.NewLine)

                        mHTML = html.ToString
                    Catch ex As Exception
                        erMsg = ex.Message
                        Return False
                    End Try
                End If

                ' Reached after either branch has stored the page in mHTML.
                Return True
            Catch
                Throw
            End Try
        End Using
    End Function

End Class
