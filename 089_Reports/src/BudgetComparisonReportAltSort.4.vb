' Builds the budget comparison report as one HTML page in mHTML, setting actual and budgeted
' amounts side by side for the posting period and for the year to date. RunHTMLReport chooses
' between two layouts on whether mURD is set. With a definition, it writes the title, banner and
' column header rows from the definition's sorted visible columns, then hands the body to
' AddPrimaryObjSection for the income, expense and reserve groups. Without one, it writes a fixed
' 9- or 11-column table itself, walking mARAllCategories twice: first over mIncome and mExpense,
' then over mReserveIncome and mReserveExpense. That walk adds each category's sums into the
' groups' Grand totals before AddNetIncomeLine and AddTotalNetIncomeLine are called with those
' groups. The whole run is timed and logged through MethodTimeLogger.
Imports System.Text
Imports CommonClasses
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports Common_Objects
Imports CommonObjects
Imports Caliber.BankingIntegration
Imports StaticObjects.Reporting
Imports StaticObjects
Imports LoggingService

Partial Public Class BudgetComparisonReportAltSort
    Inherits ReportBase

    ''' <summary>
    ''' Builds the whole report into mHTML. With a user report definition, the columns come from
    ''' it and the sections are written by AddPrimaryObjSection. Without one, a fixed layout is
    ''' written here. Returns False with erMsg on a section failure, or on any error in the
    ''' fixed layout.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        ' Paired with the Log call in the Finally block.
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        ' The stopwatch starts before the Try, so the Finally block can stop it and log the
        ' elapsed milliseconds whichever way the method leaves: a True return, an early False
        ' return, or a rethrown exception.
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try

            ' bAddBlank, bTitleOnEveryPage and bDisplayIncomeExpense are set to True once and
            ' never changed here. Each AddPrimaryObjSection call receives them unchanged, so every
            ' section gets the same options. The fallback layout does not read them.
            Dim bAddBlank As Boolean = True
            Dim bTitleOnEveryPage As Boolean = True
            Dim bDisplayIncomeExpense As Boolean = True

            ' mURD selects the layout: its visible columns drive the header here, and the body
            ' comes from the section writers.
            If (mURD IsNot Nothing) Then

                ' An empty ReportName leaves ReportTitle as it was on entry. Whichever title
                ' results is written twice: in the browser title and in the second header row of
                ' the table.
                If mURD.ReportName <> "" Then
                    ReportTitle = mURD.ReportName
                End If


                ' NumColumns becomes the colspan of the three title rows. It is also passed to
                ' every AddPrimaryObjSection call, so the sections receive the same column count
                ' as the header.
                Dim NumColumns As Integer = mURD.VisibleColumnCount
                ' 25 percent plus the 75 percent shared out below makes up the full width.
                Dim StandardColumnWidth As String = """25%"""
                ' Each normal column except one shares 75 percent, less half a percent per
                ' blank column, matching standardBlankColWid. Example: 2 blanks and 9 normal
                ' columns give (75 - 1) / 8 = 9.25, then 0.0925, formatted to "9%". Assumes at
                ' least two normal columns so the divisor is not zero.
                Dim StandardNormColWid As String = """" & FormatPercent(((75 - Math.Round((mURD.VisibleBlankColumnCount * 0.5), 2)) / (mURD.VisibleNormColumnCount - 1)) / 100#, 0).ToString & """"
                ' standardBlankColWid is not declared in this method. The value set here is the
                ' one the header loop below writes for blank columns, and it remains set after the
                ' method returns.
                standardBlankColWid = """.5%"""
                ' Sorting comes before the index scan. The positions recorded there then match
                ' the order in which the header cells are written.
                mURD.SortColumns()

                ' The page is built in one StringBuilder in document order, starting with an XHTML
                ' 1.0 Transitional doctype. The order of the Append calls is the order of the
                ' markup, so moving a call moves its markup on the page.
                Dim sbydHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sbydHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                ' The browser title repeats ReportTitle, which the ReportName test above may have
                ' replaced.
                sbydHTML.Append("<head><title>")
                sbydHTML.Append(ReportTitle)
                sbydHTML.Append("</title>")
                ' The print function hides the lPrint and lClose elements while window.print
                ' runs, then shows them again, so they stay off the printed page.
                sbydHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                ' The script only defines fPrint, and nothing runs until something on the page
                ' calls it. It reaches lPrint and lClose through document.all.
                sbydHTML.Append("function fPrint()")
                sbydHTML.Append("{")
                sbydHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sbydHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sbydHTML.Append(" window.print();")
                sbydHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sbydHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sbydHTML.Append("}")
                sbydHTML.Append("</script>")
                ' The head closes here and the body opens. The style section from
                ' BuildStyleSection is therefore appended inside the body, ahead of the tables.
                sbydHTML.Append("</head><body>")
                ' In this layout the styles come from BuildStyleSection. The fallback layout
                ' writes its own style block.
                sbydHTML.Append(Functions.BuildStyleSection(mURD, True, 0))

                ' The outer 100% table holds a single cell that contains the bodyStyle table. The
                ' two "</td></tr></table>" appends at the end of this branch close this pair,
                ' inner table first.
                sbydHTML.Append("<table width = ""100%"" border = ""0"">")
                sbydHTML.Append(vbNewLine)
                ' Every report row goes into this one table of class bodyStyle: the thead rows
                ' here and the rows the section writers add. The widths set on its header cells
                ' therefore apply to the whole body.
                sbydHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' The title and column header rows sit in thead, so a print style that sets
                ' table-header-group repeats them on each page.
                sbydHTML.Append("<thead>")
                ' Each title row is one cell of class header spanning all NumColumns columns. The
                ' first holds ClientName, the second ReportTitle and the third the posting date
                ' range.
                sbydHTML.Append("<tr><td class=""header"" colspan=""")
                sbydHTML.Append(NumColumns.ToString)
                sbydHTML.Append(""">")
                sbydHTML.Append(ClientName)
                sbydHTML.Append("</th></tr>")
                sbydHTML.Append("<tr><td class=""header""  colspan=""")
                sbydHTML.Append(NumColumns.ToString)
                sbydHTML.Append(""">")
                sbydHTML.Append(ReportTitle)
                sbydHTML.Append("</th></tr>")
                sbydHTML.Append("<tr><td class=""header""  colspan=""")
                sbydHTML.Append(NumColumns.ToString)
                sbydHTML.Append(""">")
                ' ToShortDateString uses the current culture's short date pattern, so the range
                ' text follows the machine's regional settings.
                sbydHTML.Append(mPostingStart.ToShortDateString)
                sbydHTML.Append(" - ")
                sbydHTML.Append(mPostingEnd.ToShortDateString)
                sbydHTML.Append("</td></tr>")

                ' This one-cell spacer row is inside thead, between the title rows and the banner
                ' row, so it is part of the repeated header as well.
                sbydHTML.Append("<tr><td>&nbsp;</td></tr>")

                ' -1 means no column of that kind was found. Each Start/End pair is set
                ' together on the first match.
                Dim iCurPerStart As Integer = -1
                ' iCurPerEnd moves forward only while curPerExp is True, that is, while the first
                ' run of period columns is still open.
                Dim iCurPerEnd As Integer = -1
                ' curPerExp is True from the first period column until a YTD column or another
                ' non-blank column appears. After that no period column can reopen the run,
                ' because iCurPerStart is no longer -1 and the open flag stays False.
                Dim curPerExp As Boolean = False

                ' The YTD pair and YTDExp follow the same scheme as the period pair. Both ends are
                ' set together at the first YTD column, and the end moves only while YTDExp stays
                ' True.
                Dim iYTDStart As Integer = -1
                Dim iYTDEnd As Integer = -1
                Dim YTDExp As Boolean = False


                ' Finds the first unbroken run of period columns and the first run of YTD
                ' columns in visible order. Blank columns do not break a run. Example order:
                ' account, blank, period actual, period budget, blank, period variance, blank,
                ' YTD actual, YTD budget, YTD variance, annual. This gives period 2 to 5 and
                ' YTD 7 to 9. Columns with Include False are skipped, but they still count in
                ' the IndexOf positions.
                For Each uc As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                    If uc.Include Then
                        ' The four period kinds are actual, budget, variance and variance by
                        ' percent. VB's Or on Booleans does not short-circuit, so all four
                        ' comparisons are evaluated for every included column.
                        If uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent Then
                            ' A period column closes any open YTD run. A YTD column that
                            ' appears later will not extend iYTDEnd.
                            YTDExp = False
                            ' The first period column sets both ends to its own index. A run of
                            ' one column therefore has equal start and end, and its banner spans
                            ' 1.
                            If iCurPerStart = -1 Then
                                curPerExp = True
                                ' IndexOf returns the first position that holds this column
                                ' object. That matches its place in the visible list as long as
                                ' the object appears there once.
                                iCurPerStart = mURD.URDVisibleColumns.IndexOf(uc)
                                iCurPerEnd = mURD.URDVisibleColumns.IndexOf(uc)
                            Else
                                If curPerExp Then
                                    iCurPerEnd = mURD.URDVisibleColumns.IndexOf(uc)
                                End If
                            End If
                        ElseIf uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance _
                            Or uc.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent Then
                            ' A YTD column closes any open period run. Period columns after it
                            ' leave iCurPerEnd where it was.
                            curPerExp = False
                            ' The first YTD column sets both YTD ends to its own index. Later YTD
                            ' columns extend iYTDEnd only while YTDExp is still True.
                            If iYTDStart = -1 Then
                                YTDExp = True
                                iYTDStart = mURD.URDVisibleColumns.IndexOf(uc)
                                iYTDEnd = mURD.URDVisibleColumns.IndexOf(uc)
                            Else
                                If YTDExp Then
                                    iYTDEnd = mURD.URDVisibleColumns.IndexOf(uc)
                                End If
                            End If
                        ElseIf uc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            ' Any other non-blank kind, such as the account or annual budget
                            ' column, closes both runs. Neither banner can then reach past it.
                            curPerExp = False
                            YTDExp = False
                        End If
                    End If
                Next uc

                ' Both flags are cleared here. The test below therefore depends only on
                ' bOneTitle: the banner row is written when a period or YTD run was found.
                curPerExp = False
                YTDExp = False

                ' bOneTitle alone decides whether the banner row is written. With no period or YTD
                ' column, the header goes straight from the spacer row to the column names.
                Dim bOneTitle As Boolean = False
                ' iYTDStart and iYTDEnd are always set together, so either both are -1 or both
                ' hold positions.
                If (iYTDStart <> -1 And iYTDEnd <> -1) Or iCurPerStart <> -1 Then bOneTitle = True

                If curPerExp Or bOneTitle Then
                    sbydHTML.Append("<tr>")

                    ' x runs over positions 0 to VisibleColumnCount - 1 and is compared with the
                    ' indexes recorded by IndexOf, so both are read as positions in
                    ' mURD.URDVisibleColumns.
                    For x As Integer = 0 To mURD.VisibleColumnCount - 1
                        ' bAddBlankCol starts True at each position. Any rule below that finds the
                        ' position already covered by a banner cell clears it.
                        Dim bAddBlankCol As Boolean = True

                        ' For a run of one column, start and end are the same position. This test
                        ' writes the banner, and the end test below also clears bAddBlankCol, so
                        ' no extra empty cell follows the banner.
                        If x = iCurPerStart Then
                            curPerExp = True
                            sbydHTML.Append("<td align=""center"" colspan=""")
                            ' The banner replaces every position from iCurPerStart through
                            ' iCurPerEnd and spans them all. Example: start 2 and end 5
                            ' collapse four positions into one cell spanning 4.
                            sbydHTML.Append(iCurPerEnd - iCurPerStart + 1)
                            sbydHTML.Append(""" ><p class=""BorderAround"">")
                            sbydHTML.Append(mPostingStart.ToShortDateString)
                            sbydHTML.Append(" - ")
                            sbydHTML.Append(mPostingEnd.ToShortDateString)
                            sbydHTML.Append("</p></td>")
                            ' The banner cell stands in for its start position, so no empty cell
                            ' is added there.
                            bAddBlankCol = False
                        End If
                        ' The end position of a run is also covered by the banner cell written
                        ' at its start.
                        If x = iCurPerEnd Then
                            curPerExp = False
                            bAddBlankCol = False
                        End If

                        ' The YTD tests run after the period tests for the same x. A position
                        ' cannot match both, because each recorded index belongs to a column of
                        ' only one kind.
                        If x = iYTDStart Then
                            YTDExp = True
                            sbydHTML.Append("<td align=""center"" colspan=""")
                            ' Same span rule as the period banner. For a YTD run at positions
                            ' 7 to 9, three positions become one cell spanning 3.
                            sbydHTML.Append(iYTDEnd - iYTDStart + 1)
                            sbydHTML.Append(""" ><p class=""BorderAround"">")
                            ' The YTD banner runs from the fiscal-year start to the posting
                            ' end, while the period banner uses the posting start.
                            sbydHTML.Append(mFYStartDate.ToShortDateString)
                            sbydHTML.Append(" - ")
                            sbydHTML.Append(mPostingEnd.ToShortDateString)
                            sbydHTML.Append("</p></td>")
                            bAddBlankCol = False
                        End If
                        ' Example: a YTD run at 7 to 9 puts the banner at 7. Position 8 gets no
                        ' cell through the inside-span test below, and 9 gets none here.
                        If x = iYTDEnd Then
                            YTDExp = False
                            bAddBlankCol = False
                        End If

                        ' Only positions not already claimed by a banner start or end reach the
                        ' inside-span checks.
                        If bAddBlankCol Then

                            ' Positions strictly inside a span are covered by its colspan and
                            ' get no cell. With no span, both bounds stay -1 and no position
                            ' falls between them.
                            If x > iCurPerStart And x < iCurPerEnd Then bAddBlankCol = False
                            If x > iYTDStart And x < iYTDEnd Then bAddBlankCol = False

                        End If

                        ' Each position outside a span gets one empty cell, so the banner row
                        ' stays aligned with the column headers below it.
                        If bAddBlankCol Then
                            ' Example, with the column order in the loop comment above: positions
                            ' 0, 1, 6 and 10 get empty cells, 2 and 7 get banners, and 3, 4, 5, 8
                            ' and 9 get none. The row covers 4 + 4 + 3 = 11 columns, the same as
                            ' the header row below.
                            sbydHTML.Append("<td>&nbsp;</td>")
                        End If
                    Next x

                    sbydHTML.Append("</tr>")
                End If

                ' A blank column takes the class of the nearest non-blank column before it.
                ' Before any non-blank column, the class is "Blank".
                Dim LastColType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank

                ' The column header row follows the banner row and writes one th for each included
                ' column, in the sorted visible order.
                sbydHTML.Append("<tr>")

                For Each uc As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                    ' Columns with Include False get no th, matching the index scan, which also
                    ' skips them.
                    If uc.Include Then

                        If uc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            LastColType = uc.ColumnType
                        Else
                            ' A blank column's header shows a non-breaking space, so the cell
                            ' still renders.
                            uc.DisplayName = "&nbsp;"
                        End If

                        ' The class attribute holds the enum member name that ToString returns for
                        ' LastColType.
                        sbydHTML.Append("<th class=""")
                        sbydHTML.Append(LastColType.ToString)
                        sbydHTML.Append(""" width=""")

                        ' IIf evaluates both width strings and returns one of them as Object,
                        ' which Append writes as text. Blank columns get the half-percent width
                        ' and every other column gets the shared normal width.
                        sbydHTML.Append(IIf(uc.ColumnType = UserReportDefinition.ColumnTypes.Blank, standardBlankColWid, StandardNormColWid))
                        sbydHTML.Append(""" align=""")
                        ' HeaderAlign is written directly as the value of the align attribute.
                        sbydHTML.Append(uc.HeaderAlign)
                        sbydHTML.Append(""">")
                        ' A blank column shows the non-breaking space assigned above. Other
                        ' columns show their DisplayName as stored.
                        sbydHTML.Append(uc.DisplayName)
                        sbydHTML.Append("</th>")

                    End If
                Next uc

                sbydHTML.Append("</tr>")
                ' Everything after this point is table body. Only the rows above belong to the
                ' thead group.
                sbydHTML.Append("</thead>") 'End Header

                ' A section writer can return False. The method then returns at once and mHTML
                ' is never assigned, so it keeps whatever it held before.
                If Not AddPrimaryObjSection(mIncome, sbydHTML, StandardColumnWidth, StandardNormColWid, NumColumns, Nothing, Nothing, bDisplayIncomeExpense, bAddBlank, bTitleOnEveryPage, erMsg) Then Return False

                ' Each section call receives the same builder, widths, column count and flags,
                ' with the two Nothing arguments in the same positions every time. Expense is
                ' written after income, so its rows follow the income rows.
                If Not AddPrimaryObjSection(mExpense, sbydHTML, StandardColumnWidth, StandardNormColWid, NumColumns, Nothing, Nothing, bDisplayIncomeExpense, bAddBlank, bTitleOnEveryPage, erMsg) Then Return False

                ' The operating net line follows both operating sections and comes before any
                ' reserve rows.
                AddNetIncomeLine(sbydHTML, mIncome, mExpense, "Operating Net Income", Nothing)

                ' The reserve block and its net line are written only when some reserve item
                ' exists. The total net line below is always written.
                If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                    ' A spacer row separates the operating net line from the reserve block.
                    sbydHTML.Append("<tr><td>&nbsp;</td></tr>")

                    ' Each reserve group is tested on its own, so a group with no items writes no
                    ' section. The reserve net line below is still written with both groups.
                    If mReserveIncome.HasItems Then
                        If Not AddPrimaryObjSection(mReserveIncome, sbydHTML, StandardColumnWidth, StandardNormColWid, NumColumns, Nothing, Nothing, bDisplayIncomeExpense, bAddBlank, bTitleOnEveryPage, erMsg) Then Return False
                    End If
                    If mReserveExpense.HasItems Then
                        If Not AddPrimaryObjSection(mReserveExpense, sbydHTML, StandardColumnWidth, StandardNormColWid, NumColumns, Nothing, Nothing, bDisplayIncomeExpense, bAddBlank, bTitleOnEveryPage, erMsg) Then Return False
                    End If

                    ' The reserve net line follows whichever reserve sections were written.
                    AddNetIncomeLine(sbydHTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                End If

                sbydHTML.Append("<tr><td>&nbsp;</td></tr>")
                ' The total net line is always last, after a spacer row.
                AddTotalNetIncomeLine(sbydHTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)


                ' The first closing sequence ends the bodyStyle table and its enclosing cell. The
                ' second ends the outer table.
                sbydHTML.Append("</td></tr></table>")
                sbydHTML.Append("</td></tr></table>")
                sbydHTML.Append(vbNewLine)
                ' The body and html tags close last, completing the document before it is copied
                ' into mHTML.
                sbydHTML.Append("</body></html>")
                ' mHTML is assigned only here, once the whole document has been built.
                mHTML = sbydHTML.ToString

            Else 'URD = Nothing

                ' Exceptions in this layout become a False return with the message in erMsg.
                ' They do not reach the outer handler, so they are not logged as faults.
                Try

                    ' This branch builds the page in its own StringBuilder, declared inside the
                    ' inner Try, so a failure partway discards everything built here.
                    Dim sbydHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sbydHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    ' The fallback page has an empty title and no print function.
                    sbydHTML.Append("<head><title></title>")

                    sbydHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sbydHTML.Append("</script></head><body>")

                    ' The style element comes after the body tag opens, so these rules sit inside
                    ' the body rather than the head.
                    sbydHTML.Append("<style type=""text/css"">")
                    sbydHTML.Append(vbNewLine)
                    ' The headerStyle rules give a white background and bold Arial: 10pt for th
                    ' cells and 9pt, centred, for td cells.
                    sbydHTML.Append("table.headerStyle {")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("background-color: white;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("}")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("table.headerStyle th {")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
                    sbydHTML.Append("}")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("table.headerStyle td {")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                    sbydHTML.Append("}")
                    sbydHTML.Append(vbNewLine)
                    ' bodyStyle is the class of the table that holds every row of this layout, so
                    ' the rules from here on style the whole report.
                    sbydHTML.Append("table.bodyStyle {")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("background-color: white;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("}")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("table.bodyStyle th {")
                    sbydHTML.Append(vbNewLine)
                    ' Column header cells get bold 8pt Arial with a 2px bottom rule and no other
                    ' borders, which draws a line under the header row.
                    sbydHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sbydHTML.Append("cellpadding:0;")
                    sbydHTML.Append("border-color:black;border-style:solid;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-bottom-width:2px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-top-width:0px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-right-width:0px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-left-width:0px;}")
                    sbydHTML.Append(vbNewLine)
                    ' td.header matches the three title rows, whose cells use class header: bold
                    ' 10pt Arial, centred.
                    sbydHTML.Append("table.bodyStyle td.header {")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sbydHTML.Append("}")
                    sbydHTML.Append(vbNewLine)
                    ' Body cells use 8pt Arial.
                    sbydHTML.Append("table.bodyStyle td {")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("font-family:Arial;font-size:8pt;")
                    sbydHTML.Append("mso-number-format:\@;")   'Added to force Excel To interpret Text as Text
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("}")
                    ' This repeats the thead rows at the top of every printed page.
                    sbydHTML.Append("@media print {")
                    sbydHTML.Append("thead {display: table-header-group;}")
                    sbydHTML.Append("}")
                    sbydHTML.Append(vbNewLine)
                    ' The total and grand cells share one look: a 1px top rule and no other
                    ' borders.
                    sbydHTML.Append("table.bodyStyle td.total {")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("font-family:Arial;font-size:8pt;")
                    sbydHTML.Append("cellpadding:0;")
                    sbydHTML.Append("border-color:black;border-style:solid;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-bottom-width:0px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-top-width:1px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-right-width:0px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-left-width:0px;}")
                    sbydHTML.Append("table.bodyStyle td.grand {")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("font-family:Arial;font-size:8pt;")
                    sbydHTML.Append("cellpadding:0;")
                    sbydHTML.Append("border-color:black;border-style:solid;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-bottom-width:0px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-top-width:1px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-right-width:0px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-left-width:0px;}")
                    sbydHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    ' Used by the period and YTD banner cells.
                    sbydHTML.Append("p.BorderAround {")
                    sbydHTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
                    sbydHTML.Append("border-color:black;border-style:solid;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-bottom-width:2px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-top-width:1px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-right-width:2px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-left-width:1px;}")
                    ' p.underline has only a 2px bottom border.
                    sbydHTML.Append("p.underline {")
                    sbydHTML.Append("cellpadding:0;")
                    sbydHTML.Append("border-color:black;border-style:solid;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-bottom-width:2px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-top-width:0px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-right-width:0px;")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("border-left-width:0px;}")
                    sbydHTML.Append("</style>")
                    sbydHTML.Append(vbNewLine)

                    ' The outer 100% table wraps the bodyStyle table, as in the definition layout.
                    sbydHTML.Append("<table width = ""100%"" border = ""0"">")
                    sbydHTML.Append(vbNewLine)
                    ' The fallback table pads cells by 2, whereas the definition layout uses
                    ' 0.
                    sbydHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                    ' Fixed layout: account, period actual, budget and variance, a spacer, YTD
                    ' actual, budget and variance, and annual budget make 9 columns. Showing
                    ' both variance forms adds one per block, making 11.
                    Dim NumCol As Integer = 9 + (IIf(mVarianceType = VarianceTypes.Both, 2, 0))

                    ' The thead here holds the three title rows, the banner row and the column
                    ' header row, so the print rule above repeats all of them.
                    sbydHTML.Append("<thead>")
                    ' NumCol is the colspan of every full-width row in this layout: the titles,
                    ' the category header rows and the spacer rows.
                    sbydHTML.Append("<tr><td class=""header"" colspan=""")
                    sbydHTML.Append(NumCol.ToString)
                    sbydHTML.Append(""">")
                    sbydHTML.Append(ClientName)
                    sbydHTML.Append("</th></tr>")
                    sbydHTML.Append("<tr><td class=""header""  colspan=""")
                    sbydHTML.Append(NumCol.ToString)
                    sbydHTML.Append(""">")
                    sbydHTML.Append(ReportTitle)
                    sbydHTML.Append("</th></tr>")
                    sbydHTML.Append("<tr><td class=""header""  colspan=""")
                    sbydHTML.Append(NumCol.ToString)
                    sbydHTML.Append(""">")
                    ' Same date range text as the third title row of the definition layout.
                    sbydHTML.Append(mPostingStart.ToShortDateString)
                    sbydHTML.Append(" - ")
                    sbydHTML.Append(mPostingEnd.ToShortDateString)
                    sbydHTML.Append("</td></tr>")

                    ' Banner cells cover 1 + 3 + 1 + 3 = 8 of the 9 columns, or 10 of 11 with
                    ' Both. The annual budget column gets no banner cell.
                    sbydHTML.Append("<tr><td></td>")
                    ' The period banner spans three columns, or four with Both. Example: with
                    ' Amount it covers actual, budget and variance.
                    sbydHTML.Append("<td align=""center"" colspan=""")
                    sbydHTML.Append(3 + (IIf(mVarianceType = VarianceTypes.Both, 1, 0)))
                    sbydHTML.Append(""" ><p class=""BorderAround"">")
                    sbydHTML.Append(mPostingStart.ToShortDateString)
                    sbydHTML.Append(" - ")
                    sbydHTML.Append(mPostingEnd.ToShortDateString)
                    sbydHTML.Append("</p></td>")

                    ' This empty cell sits over the spacer column between the two blocks.
                    sbydHTML.Append("<td></td>")


                    ' The YTD banner uses the same span rule as the period banner and shows the
                    ' range from mFYStartDate to mPostingEnd.
                    sbydHTML.Append("<td align=""center"" colspan=""")
                    sbydHTML.Append(3 + (IIf(mVarianceType = VarianceTypes.Both, 1, 0)))
                    sbydHTML.Append(""" ><p class=""BorderAround"">")
                    sbydHTML.Append(mFYStartDate.ToShortDateString)
                    sbydHTML.Append(" - " & mPostingEnd.ToShortDateString)
                    sbydHTML.Append("</p></td>") ' YTD Span
                    sbydHTML.Append("</tr>")

                    ' Column header row. Every data row below must use the same cell order: label,
                    ' actual, budget, the variance cells chosen by mVarianceType, spacer, YTD
                    ' actual, YTD budget, YTD variance cells, then annual budget.
                    sbydHTML.Append("<tr>")

                    ' This spacer column keeps the period block away from the account column.
                    sbydHTML.Append("<td>&nbsp;</td>") '(FORMAT side
                    ' The first cell above sits over the account name column. The Actual and
                    ' Budget headings are right-aligned, like the amounts written under them.
                    sbydHTML.Append("<th align=""right"">Actual</th>") 'Actual
                    sbydHTML.Append("<th align=""right"">Budget</th>") 'Budget


                    ' There is no Case Else. Any other variance type writes no variance
                    ' header, although NumCol still counts one.
                    Select Case mVarianceType

                        ' Amount writes one Variance heading, Percent one Percent heading, and
                        ' Both writes the two. Each data row uses the same Select, so the cells
                        ' line up under these headings.
                        Case VarianceTypes.Amount
                            sbydHTML.Append("<th align=""right"">Variance</th>") 'Actual - Budget
                        Case VarianceTypes.Percent
                            sbydHTML.Append("<th align=""right"">Percent</th>")  'Actual - Budget as percent
                        Case VarianceTypes.Both
                            sbydHTML.Append("<th align=""right"">Variance</th>") 'Actual - Budget
                            sbydHTML.Append("<th align=""right"">Percent</th>") 'Actual - Budget as percent
                    End Select

                    ' This spacer heading sits over the gap column. Every data row fills that
                    ' column with one empty cell between the period and YTD blocks.
                    sbydHTML.Append("<td>&nbsp;</td>") '(FORMAT side

                    'YTD
                    sbydHTML.Append("<th align=""right"">Actual</th>") 'Actual
                    sbydHTML.Append("<th align=""right"">Budget</th>") 'Budget

                    ' The YTD headings repeat the period choice, so the two blocks have the same
                    ' width for any variance type.
                    Select Case mVarianceType

                        Case VarianceTypes.Amount
                            sbydHTML.Append("<th align=""right"">Variance</th>") 'Actual - Budget
                        Case VarianceTypes.Percent
                            sbydHTML.Append("<th align=""right"">Percent</th>")  'Actual - Budget as percent
                        Case VarianceTypes.Both
                            sbydHTML.Append("<th align=""right"">Variance</th>") 'Actual - Budget
                            sbydHTML.Append("<th align=""right"">Percent</th>") 'Actual - Budget as percent
                    End Select



                    ' Annual budget is the last column in every fixed-layout row.
                    sbydHTML.Append("<th align=""right"">Annual Budget</th>") 'Annual Budget

                    sbydHTML.Append("</tr>")
                    sbydHTML.Append("</thead>") 'End Header

                    'Print Income
                    For Each cat As String In mARAllCategories

                        ' These only record whether the name exists in each list. The
                        ' rendering loops below match the name again.
                        Dim bIsIncome As Boolean = False
                        Dim bIsExpense As Boolean = False

                        ' Each search stops at the first category with that name. A name found in
                        ' both lists gets an income block, then an expense block, then one Net row
                        ' that combines them.
                        For Each oc As Common_Objects.Category In mIncome.Categories
                            If oc.CategoryName = cat Then
                                bIsIncome = True
                                Exit For
                            End If
                        Next oc

                        For Each oc As Common_Objects.Category In mExpense.Categories
                            If oc.CategoryName = cat Then
                                bIsExpense = True
                                Exit For
                            End If
                        Next oc


                        ' These are declared inside the loop so every category name starts
                        ' from zero. The Net row combines the income and expense sums of the
                        ' same name.
                        Dim PerVarianceDecimal As Decimal = 0.00
                        ' curPerActual, curPerBudget, YTDActual, YTDBudget and AnnualBudget are
                        ' the income sums for this name. They are built from raw account values.
                        Dim curPerActual As Decimal = 0.00
                        Dim curPerBudget As Decimal = 0.00
                        Dim YTDActual As Decimal = 0.00
                        Dim YTDBudget As Decimal = 0.00
                        Dim YTDVariance As Decimal = 0.00
                        Dim AnnualBudget As Decimal = 0.00
                        Dim curPerVariancePercent As Decimal = 0.00
                        Dim VariancePercentString As String = ""

                        ' The Expense-prefixed sums mirror the income ones for the expense block
                        ' of the same name. The Net row reads both sets, and a set stays at zero
                        ' when its block is not written.
                        Dim ExpensePerVarianceDecimal As Decimal = 0.00
                        Dim ExpenseActual As Decimal = 0.00
                        Dim ExpenseBudget As Decimal = 0.00
                        Dim ExpenseYTDActual As Decimal = 0.00
                        Dim ExpenseYTDBudget As Decimal = 0.00
                        Dim ExpenseYTDVariance As Decimal = 0.00
                        Dim ExpenseAnnualBudget As Decimal = 0.00
                        Dim VariancePercent As Decimal = 0.00
                        Dim ExpenseVariancePercentString As String = ""

                        ' This selects the sign handling for the block being written. It is
                        ' set True before the income block and False before the expense block.
                        Dim bIncome As Boolean = False


                        ' Every income category with this name is written. The category sums
                        ' are not reset between them, so a second match's Total row also
                        ' includes the first.
                        If bIsIncome Then
                            ' With bIncome True, each IIf(bIncome, ...) below takes its income
                            ' side: actuals are negated for display and variances are shown as
                            ' computed.
                            bIncome = True
                            ' Categories are scanned in list order. Every one named cat gets a
                            ' header row, its account rows and a Total row.
                            For Each re As Common_Objects.Category In mIncome.Categories
                                If re.CategoryName = cat Then


                                    ' The category header spans NumCol columns and shows the name
                                    ' followed by " Income", underlined.
                                    sbydHTML.Append("<tr><td colspan=""" & NumCol & """><u>" & re.CategoryName & " Income</u></td></tr>")

                                    ' AccountVariancePercent is declared once per category and
                                    ' overwritten for each account, first with the period percent
                                    ' and then with the YTD percent.
                                    Dim AccountVariancePercent As Decimal = 0.00
                                    Dim AccountVariancePercentString As String = ""

                                    ' One table row per child account, with ra.ToString as the
                                    ' label in the first cell.
                                    For Each ra As ReportAccount In re.ChildAccounts
                                        sbydHTML.Append("<tr>")
                                        sbydHTML.Append("<td>")
                                        sbydHTML.Append(ra.ToString)
                                        sbydHTML.Append("</td>")


                                        ' These per-account locals are declared inside the loop,
                                        ' so each account starts from zero.
                                        Dim AccountVarianceDecimal As Decimal = 0.00
                                        Dim AccountActualDecimal As Decimal = 0.00
                                        Dim AccountBudgetDecimal As Decimal = 0.00
                                        Dim AccountVarianceRound As Decimal = 0.00
                                        Dim AccountYearToDateActualDecimal As Decimal = 0.00
                                        Dim AccountYearToDateBudgetDecimal As Decimal = 0.00
                                        Dim AccountYearToDateVarianceDecimal As Decimal = 0.00
                                        Dim AccountAnnualBudgetDecimal As Decimal = 0.00

                                        If bIncome Then
                                            ' Income totals are negated, so an over-earning
                                            ' account shows a positive variance. Example: total
                                            ' -1,200 and budget 1,000 give 1,200 - 1,000 = 200.
                                            AccountVarianceDecimal = (ra.Total * -1) - ra.Budgeted


                                            ' Income percent rules. An exact match gives 0. A
                                            ' zero actual with a budget gives -100%. A budget of
                                            ' zero with some actual gives +100%. Otherwise it is
                                            ' variance over budget.
                                            If Math.Abs(ra.Total) = ra.Budgeted Then
                                                ' The exact-match test compares the magnitude of the
                                                ' total with the budget as stored, so an income
                                                ' total of -1,000 against a budget of 1,000 gives
                                                ' 0%. The zero-budget branch comes before the ratio,
                                                ' so the division never sees a zero budget.
                                                AccountVariancePercent = 0.00
                                            ElseIf ra.Total = 0 And ra.Budgeted <> 0 Then
                                                AccountVariancePercent = -1
                                            ElseIf ra.Budgeted = 0 Then
                                                If ra.Total <> 0 Then
                                                    AccountVariancePercent = 1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                ' Multiplying by 100 and dividing by 100 cancel out,
                                                ' leaving variance over budget. For example, 200 /
                                                ' 1,000 = 0.2 becomes "20.00%", because
                                                ' FormatPercent scales by 100.
                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ra.Budgeted / 100

                                            End If
                                        Else
                                            ' For expense, variance is actual minus budget, and
                                            ' the percent and displayed amount are negated.
                                            ' Under-spending therefore shows as positive.
                                            ' Example: actual 900 and budget 1,000 give -100,
                                            ' shown as 100.00 and "10.00%".
                                            AccountVarianceDecimal = (ra.Total) - ra.Budgeted

                                            ' Expense uses the same exact-match test: an actual of
                                            ' 1,000 against a budget of 1,000 gives 0%.
                                            If Math.Abs(ra.Total) = ra.Budgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ra.Total = 0 And ra.Budgeted <> 0 Then
                                                ' An expense with a budget but no spending shows
                                                ' +100%. Spending with no budget shows -100%.
                                                AccountVariancePercent = 1
                                            ElseIf ra.Budgeted = 0 Then
                                                If ra.Total <> 0 Then
                                                    AccountVariancePercent = -1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                ' Example: -100 / 1,000 * -1 = 0.10, shown as
                                                ' "10.00%".
                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ra.Budgeted / 100 * -1

                                            End If
                                        End If

                                        ' Two decimals, a leading zero for fractions, and
                                        ' negative values in parentheses. -0.2 becomes
                                        ' "(20.00%)".
                                        AccountVariancePercentString = FormatPercent(AccountVariancePercent, 2, True, True)

                                        AccountActualDecimal += ra.Total
                                        AccountBudgetDecimal += ra.Budgeted
                                        AccountVarianceRound += AccountVarianceDecimal

                                        ' Cells follow the header order: actual, budget, then the
                                        ' variance cells chosen by mVarianceType.
                                        sbydHTML.Append("<td align=""right"">")
                                        ' Income actuals are shown negated, so a credit total
                                        ' of -1,500.00 appears as 1,500.00. Budgets are shown
                                        ' as stored.
                                        sbydHTML.Append(FormatCurrency(IIf(bIncome, ra.Total * -1, ra.Total), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ra.Budgeted, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")

                                        ' This Select must write the same cells as the header
                                        ' Select. Otherwise every later cell in the row shifts by
                                        ' one column.
                                        Select Case mVarianceType

                                            Case VarianceTypes.Amount
                                                sbydHTML.Append("<td align=""right"">")
                                                ' Income variance is shown as computed. Expense
                                                ' variance is negated, so the sign means the same
                                                ' for both: positive is favourable.
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Percent
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Both
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                        End Select

                                        ' This spacer cell separates the period block from the
                                        ' YTD block, matching the header.
                                        sbydHTML.Append("<td>&nbsp;</td>")

                                        'YTD
                                        If bIncome Then
                                            ' AccountVarianceDecimal and AccountVariancePercent
                                            ' are reused for YTD. The period cells must be
                                            ' appended before this point, or the period columns
                                            ' would show YTD figures.
                                            AccountVarianceDecimal = (ra.YTDTotal * -1) - ra.YTDBudgeted


                                            ' Same four-way rule on the YTD figures. Example: YTD
                                            ' total -5,500 and YTD budget 5,000 give variance
                                            ' 5,500 - 5,000 = 500 and 500 / 5,000 = 0.1, shown as
                                            ' "10.00%".
                                            If Math.Abs(ra.YTDTotal) = ra.YTDBudgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ra.YTDTotal = 0 And ra.YTDBudgeted <> 0 Then
                                                AccountVariancePercent = -1
                                            ElseIf ra.YTDBudgeted = 0 Then
                                                If ra.YTDTotal <> 0 Then
                                                    AccountVariancePercent = 1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ra.YTDBudgeted / 100

                                            End If
                                        Else
                                            ' Expense YTD example: actual 5,500 and budget 5,000
                                            ' give variance 500 and percent 500 / 5,000 * -1 =
                                            ' -0.1, shown as "(10.00%)". The variance cell shows
                                            ' -500.
                                            AccountVarianceDecimal = (ra.YTDTotal) - ra.YTDBudgeted


                                            If Math.Abs(ra.YTDTotal) = ra.YTDBudgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ra.YTDTotal = 0 And ra.YTDBudgeted <> 0 Then
                                                AccountVariancePercent = 1
                                            ElseIf ra.YTDBudgeted = 0 Then
                                                If ra.YTDTotal <> 0 Then
                                                    AccountVariancePercent = -1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = (AccountVarianceDecimal * 100 / ra.YTDBudgeted / 100) * -1

                                            End If
                                        End If

                                        ' The period percent string has already been appended, so
                                        ' it can be replaced with the YTD one here.
                                        AccountVariancePercentString = FormatPercent(AccountVariancePercent, 2, True, True)



                                        AccountYearToDateActualDecimal += ra.YTDTotal
                                        AccountYearToDateBudgetDecimal += ra.YTDBudgeted
                                        AccountYearToDateVarianceDecimal += AccountVarianceDecimal

                                        ' The YTD cells keep the period order and sign handling:
                                        ' negated actual for income, budget as stored, then the
                                        ' variance cells.
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(IIf(bIncome, ra.YTDTotal * -1, ra.YTDTotal), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ra.YTDBudgeted, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")


                                        Select Case mVarianceType

                                            Case VarianceTypes.Amount
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Percent
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Both
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                        End Select

                                        ' The annual budget cell shows ra.AnnualBudget as stored,
                                        ' with no sign change for income or expense.
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ra.AnnualBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")


                                        AccountAnnualBudgetDecimal += ra.AnnualBudget

                                        sbydHTML.Append("</tr>")


                                        ' Category sums take the raw account totals, not the
                                        ' negated display values. The sign flip happens when
                                        ' the totals are written and when they go into the
                                        ' Grand totals.
                                        curPerActual += ra.Total
                                        YTDActual += ra.YTDTotal

                                        AnnualBudget += ra.AnnualBudget

                                        curPerBudget += ra.Budgeted
                                        YTDBudget += ra.YTDBudgeted

                                    Next ra

                                    'Print Total Income:
                                    sbydHTML.Append("<tr>")
                                    ' The Total row uses the account row layout, with the category
                                    ' sums in place of account values.
                                    sbydHTML.Append("<td><u>Total ")
                                    sbydHTML.Append(re.CategoryName)
                                    sbydHTML.Append(" Income")
                                    sbydHTML.Append("</u></td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    ' Example: a category actual of -1,500 is shown as 1,500.00.
                                    sbydHTML.Append(FormatCurrency(IIf(bIncome, curPerActual * -1, curPerActual), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(curPerBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")


                                    ' Example: accounts at -1,200 and -300 give a category
                                    ' actual of -1,500. With a budget of 1,400 the variance is
                                    ' 1,500 - 1,400 = 100.
                                    PerVarianceDecimal = ((curPerActual * IIf(bIncome = True, -1, 1)) - curPerBudget)

                                    ' The zero-budget branch comes before the ratio, so
                                    ' curPerBudget is never zero in the division below.
                                    If Math.Abs(curPerActual) = curPerBudget Then
                                        curPerVariancePercent = 0.00
                                    ElseIf curPerActual = 0 And AnnualBudget <> 0 Then
                                        curPerVariancePercent = -1
                                    ElseIf curPerBudget = 0 Then
                                        If curPerActual <> 0 Then
                                            curPerVariancePercent = 1
                                        Else
                                            curPerVariancePercent = 0.00
                                        End If
                                    Else

                                        ' Continuing the example: 100 / 1,400 = 0.0714, shown
                                        ' as "7.14%". Income keeps the sign, and expense is
                                        ' negated.
                                        curPerVariancePercent = ((PerVarianceDecimal * 100 / curPerBudget) / 100) * IIf(bIncome = True, 1, -1)

                                    End If

                                    VariancePercentString = FormatPercent(curPerVariancePercent, 2, True, True)

                                    Select Case mVarianceType
                                        Case VarianceTypes.Amount
                                            sbydHTML.Append("<td align=""right"">")
                                            ' The displayed sign follows the account rows: as
                                            ' computed for income, negated for expense.
                                            sbydHTML.Append(FormatCurrency(IIf(bIncome, PerVarianceDecimal, PerVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Percent
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(VariancePercentString)
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Both
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(IIf(bIncome, PerVarianceDecimal, PerVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(VariancePercentString)
                                            sbydHTML.Append("</td>")
                                    End Select

                                    ' Gap cell between the period and YTD blocks of the Total row.
                                    sbydHTML.Append("<td>&nbsp;</td>")


                                    ' YTD variance uses the same sign rule as the period: the
                                    ' actual is negated for income and then the budget is
                                    ' subtracted.
                                    YTDVariance = ((YTDActual * IIf(bIncome = True, -1, 1)) - YTDBudget)

                                    ' curPerVariancePercent is reused for the YTD percent. The
                                    ' period string has already been appended, so only
                                    ' VariancePercentString is rebuilt.
                                    If Math.Abs(YTDActual) = YTDBudget Then
                                        curPerVariancePercent = 0.00
                                    ElseIf YTDActual = 0 And YTDBudget <> 0 Then
                                        curPerVariancePercent = -1
                                    ElseIf YTDBudget = 0 Then
                                        If YTDActual <> 0 Then
                                            curPerVariancePercent = 1
                                        Else
                                            curPerVariancePercent = 0.00
                                        End If
                                    Else

                                        ' Same ratio as the period percent, using the YTD
                                        ' variance over the YTD budget.
                                        curPerVariancePercent = (YTDVariance * 100 / YTDBudget / 100) * IIf(bIncome = True, 1, -1)

                                    End If

                                    VariancePercentString = FormatPercent(curPerVariancePercent, 2, True, True)


                                    sbydHTML.Append("<td align=""right"">")
                                    ' Example: a YTD sum of -5,500 shows as 5,500.00.
                                    sbydHTML.Append(FormatCurrency(YTDActual * IIf(bIncome, -1, 1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(YTDBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")

                                    Select Case mVarianceType
                                        Case VarianceTypes.Amount
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(YTDVariance * IIf(bIncome, 1, -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Percent
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(VariancePercentString)
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Both
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(YTDVariance * IIf(bIncome, 1, -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(VariancePercentString)
                                            sbydHTML.Append("</td>")
                                    End Select

                                    sbydHTML.Append("<td align=""right"">")
                                    ' AnnualBudget is the sum of ra.AnnualBudget over the accounts
                                    ' written for this name.
                                    sbydHTML.Append(FormatCurrency(AnnualBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")

                                    sbydHTML.Append("</tr>")


                                    ' A blank full-width row follows each category total.
                                    sbydHTML.Append("<tr><td colspan=""")
                                    sbydHTML.Append(NumCol.ToString)
                                    sbydHTML.Append(""">&nbsp;</td></tr>")


                                End If
                            Next re

                            ' This runs once per category name, after all matching categories.
                            ' Income Grand totals get the actual as displayed (negated) and
                            ' the variance as displayed.
                            mIncome.GrandActualTotal += ((curPerActual * IIf(bIncome = True, -1, 1)))
                            ' Budget sums go into the Grand totals as summed, with no sign change.
                            mIncome.GrandBudgetTotal += curPerBudget
                            mIncome.GrandVarianceTotal += PerVarianceDecimal
                            mIncome.GrandYTDActualTotal += ((YTDActual * IIf(bIncome = True, -1, 1)))
                            mIncome.GrandYTDBudgetTotal += YTDBudget
                            ' YTDVariance and PerVarianceDecimal hold the values last computed,
                            ' from the sums over every category with this name.
                            mIncome.GrandYTDVarianceTotal += YTDVariance
                            ' Grand totals are only added to here, never reset. Each run
                            ' therefore needs them to start at zero.
                            mIncome.GrandAnnualBudgetTotal += AnnualBudget

                        End If 'Is Income

                        ''EXPENSE


                        If bIsExpense Then
                            ' The expense block resets this so its accounts use the expense
                            ' sign and percent rules.
                            bIncome = False
                            ' As in the income block, each expense category named cat gets a
                            ' header row, account rows and a Total row. The Expense-prefixed sums
                            ' carry over from one match to the next.
                            For Each oe As Common_Objects.Category In mExpense.Categories
                                If oe.CategoryName = cat Then


                                    sbydHTML.Append("<tr><td colspan=""")
                                    sbydHTML.Append(NumCol.ToString)
                                    sbydHTML.Append("""><u>")
                                    sbydHTML.Append(oe.CategoryName)
                                    sbydHTML.Append(" Expense")
                                    sbydHTML.Append("</u></td></tr>")


                                    Dim AccountVariancePercent As Decimal = 0.00
                                    Dim AccountVariancePercentString As String = ""

                                    ' One row per expense child account, in the same cell order as
                                    ' the income account rows.
                                    For Each ogl As ReportAccount In oe.ChildAccounts

                                        sbydHTML.Append("<tr>")
                                        sbydHTML.Append("<td>")
                                        sbydHTML.Append(ogl.ToString)
                                        sbydHTML.Append("</td>")

                                        Dim AccountVarianceDecimal As Decimal = 0.00
                                        Dim AccountActualDecimal As Decimal = 0.00
                                        Dim AccountBudgetDecimal As Decimal = 0.00
                                        Dim AccountVarianceRound As Decimal = 0.00
                                        Dim AccountYearToDateActualDecimal As Decimal = 0.00
                                        Dim AccountYearToDateBudgetDecimal As Decimal = 0.00
                                        Dim AccountYearToDateVarianceDecimal As Decimal = 0.00
                                        Dim AccountAnnualBudgetDecimal As Decimal = 0.00

                                        ' bIncome was cleared before this loop, so these accounts
                                        ' take the expense branch below.
                                        If bIncome Then
                                            AccountVarianceDecimal = (ogl.Total * -1) - ogl.Budgeted

                                            If Math.Abs(ogl.Total) = ogl.Budgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ogl.Total = 0 And ogl.Budgeted <> 0 Then
                                                AccountVariancePercent = -1
                                            ElseIf ogl.Budgeted = 0 Then
                                                If ogl.Total <> 0 Then
                                                    AccountVariancePercent = 1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else
                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ogl.Budgeted / 100

                                            End If
                                        Else
                                            ' Example: actual 1,100 and budget 1,000 give a
                                            ' variance of 100. The percent is 100 / 1,000 * -1 =
                                            ' -0.1, shown as "(10.00%)", and the amount cell shows
                                            ' -100.
                                            AccountVarianceDecimal = (ogl.Total - ogl.Budgeted)

                                            If Math.Abs(ogl.Total) = ogl.Budgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ogl.Total = 0 And ogl.Budgeted <> 0 Then
                                                AccountVariancePercent = 1
                                            ElseIf ogl.Budgeted = 0 Then
                                                If ogl.Total <> 0 Then
                                                    AccountVariancePercent = -1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else
                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ogl.Budgeted / 100 * -1

                                            End If
                                        End If

                                        AccountVariancePercentString = FormatPercent(AccountVariancePercent, 2, True, True)


                                        AccountActualDecimal += ogl.Total
                                        AccountBudgetDecimal += ogl.Budgeted
                                        AccountVarianceRound += AccountVarianceDecimal

                                        sbydHTML.Append("<td align=""right"">")
                                        ' With bIncome False, ogl.Total is written unchanged.
                                        sbydHTML.Append(FormatCurrency(IIf(bIncome, ogl.Total * -1, ogl.Total), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ogl.Budgeted, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")

                                        Select Case mVarianceType

                                            Case VarianceTypes.Amount
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Percent
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Both
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                        End Select

                                        ' Gap cell between the period and YTD blocks of the
                                        ' expense account row.
                                        sbydHTML.Append("<td>&nbsp;</td>")

                                        'YTD
                                        If bIncome Then

                                            AccountVarianceDecimal = (ogl.YTDTotal * -1) - ogl.YTDBudgeted

                                            If Math.Abs(ogl.YTDTotal) = ogl.YTDBudgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ogl.YTDTotal = 0 And ogl.YTDBudgeted <> 0 Then
                                                AccountVariancePercent = -1
                                            ElseIf ogl.YTDBudgeted = 0 Then
                                                If ogl.YTDTotal <> 0 Then
                                                    AccountVariancePercent = 1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ogl.YTDBudgeted / 100

                                            End If
                                        Else
                                            ' The YTD variance replaces the period value in
                                            ' AccountVarianceDecimal after the period cells have
                                            ' been written.
                                            AccountVarianceDecimal = (ogl.YTDTotal - ogl.YTDBudgeted)

                                            If Math.Abs(ogl.YTDTotal) = ogl.YTDBudgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ogl.YTDTotal = 0 And ogl.YTDBudgeted <> 0 Then
                                                AccountVariancePercent = 1
                                            ElseIf ogl.YTDBudgeted = 0 Then
                                                If ogl.YTDTotal <> 0 Then
                                                    AccountVariancePercent = -1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = (AccountVarianceDecimal * 100 / ogl.YTDBudgeted / 100) * -1

                                            End If
                                        End If

                                        AccountVariancePercentString = FormatPercent(AccountVariancePercent, 2, True, True)


                                        AccountYearToDateActualDecimal += ogl.YTDTotal
                                        AccountYearToDateBudgetDecimal += ogl.YTDBudgeted
                                        AccountYearToDateVarianceDecimal += AccountVarianceDecimal


                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(IIf(bIncome, ogl.YTDTotal * -1, ogl.YTDTotal), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ogl.YTDBudgeted, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")


                                        Select Case mVarianceType

                                            Case VarianceTypes.Amount
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Percent
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Both
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                        End Select

                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ogl.AnnualBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")

                                        AccountAnnualBudgetDecimal += ogl.AnnualBudget

                                        ' Expense category sums take raw account values, like the
                                        ' income sums. Adding them before the row closes does not
                                        ' change the totals.
                                        ExpenseActual += ogl.Total
                                        ExpenseYTDActual += ogl.YTDTotal

                                        ExpenseAnnualBudget += ogl.AnnualBudget

                                        ExpenseBudget += ogl.Budgeted
                                        ExpenseYTDBudget += ogl.YTDBudgeted

                                        sbydHTML.Append("</tr>")

                                    Next ogl

                                    'Print Total Expense:
                                    sbydHTML.Append("<tr>")
                                    sbydHTML.Append("<td><u>Total ")
                                    sbydHTML.Append(oe.CategoryName)
                                    sbydHTML.Append(" Expense")
                                    sbydHTML.Append("</u></td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    ' With bIncome False, the expense actual sum is shown as
                                    ' summed.
                                    sbydHTML.Append(FormatCurrency(IIf(bIncome, ExpenseActual * -1, ExpenseActual), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(ExpenseBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")

                                    ' Example: expense actual 900 and budget 1,000 give -100.
                                    ' The Total row shows the negation, 100.00.
                                    ExpensePerVarianceDecimal = ((ExpenseActual * IIf(bIncome = True, -1, 1)) - ExpenseBudget)

                                    ' Example: 900 against 1,000 is no exact match and both values
                                    ' are nonzero, so the ratio branch gives -100 / 1,000 * -1 =
                                    ' 0.1, shown as "10.00%".
                                    If Math.Abs(ExpenseActual) = ExpenseBudget Then
                                        VariancePercent = 0.00
                                    ElseIf ExpenseActual = 0 And ExpenseAnnualBudget <> 0 And bIncome Then
                                        VariancePercent = -1
                                    ElseIf ExpenseActual = 0 And ExpenseAnnualBudget <> 0 And Not bIncome Then
                                        VariancePercent = 1
                                    ElseIf ExpenseBudget = 0 Then
                                        If ExpenseActual <> 0 Then
                                            VariancePercent = -1
                                        Else
                                            VariancePercent = 0.00
                                        End If
                                    Else

                                        ' Example: -100 / 1,000 * -1 = 0.10, shown as
                                        ' "10.00%".
                                        VariancePercent = ((ExpensePerVarianceDecimal * 100 / ExpenseBudget) / 100) * IIf(bIncome = True, 1, -1)

                                    End If

                                    ExpenseVariancePercentString = FormatPercent(VariancePercent, 2, True, True)

                                    Select Case mVarianceType
                                        Case VarianceTypes.Amount
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(IIf(bIncome, ExpensePerVarianceDecimal, ExpensePerVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Percent
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(ExpenseVariancePercentString)
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Both
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(IIf(bIncome, ExpensePerVarianceDecimal, ExpensePerVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(ExpenseVariancePercentString)
                                            sbydHTML.Append("</td>")
                                    End Select

                                    sbydHTML.Append("<td>&nbsp;</td>")


                                    ' Same sign rule as the period expense variance, applied
                                    ' to the YTD sums.
                                    ExpenseYTDVariance = ((ExpenseYTDActual * IIf(bIncome = True, -1, 1)) - ExpenseYTDBudget)

                                    ' The YTD zero-actual test reads ExpenseYTDBudget. After the
                                    ' exact-match test, no YTD spending against a nonzero YTD
                                    ' budget gives +100%.
                                    If Math.Abs(ExpenseYTDActual) = ExpenseYTDBudget Then
                                        VariancePercent = 0.00
                                    ElseIf ExpenseYTDActual = 0 And ExpenseYTDBudget <> 0 Then
                                        VariancePercent = 1
                                    ElseIf ExpenseYTDBudget = 0 Then
                                        If ExpenseYTDActual <> 0 Then
                                            VariancePercent = -1
                                        Else
                                            VariancePercent = 0.00
                                        End If

                                    Else
                                        ' Same ratio as the period expense percent, over the
                                        ' YTD budget.
                                        VariancePercent = ((ExpenseYTDVariance * 100 / ExpenseYTDBudget) / 100) * IIf(bIncome = True, 1, -1)
                                    End If

                                    ExpenseVariancePercentString = FormatPercent(VariancePercent, 2, True, True)



                                    sbydHTML.Append("<td align=""right"">")
                                    ' bIncome is False in this block, so the YTD actual is
                                    ' shown as stored.
                                    sbydHTML.Append(FormatCurrency(ExpenseYTDActual * IIf(bIncome, -1, 1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(ExpenseYTDBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")


                                    Select Case mVarianceType
                                        Case VarianceTypes.Amount
                                            sbydHTML.Append("<td align=""right"">")
                                            ' Shown negated, like the period amount, so
                                            ' under-spending appears positive.
                                            sbydHTML.Append(FormatCurrency(ExpenseYTDVariance * IIf(bIncome, 1, -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Percent
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(ExpenseVariancePercentString)
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Both
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(ExpenseYTDVariance * IIf(bIncome, 1, -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(ExpenseVariancePercentString)
                                            sbydHTML.Append("</td>")
                                    End Select

                                    sbydHTML.Append("<td align=""right"">")
                                    ' Sum of the annual budgets of the expense categories with
                                    ' this name.
                                    sbydHTML.Append(FormatCurrency(ExpenseAnnualBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")

                                    sbydHTML.Append("</tr>")


                                    sbydHTML.Append("<tr><td colspan=""")
                                    sbydHTML.Append(NumCol)
                                    sbydHTML.Append(""">&nbsp;</td></tr>")

                                End If
                            Next oe

                            ' Expense Grand totals take the actual as stored. The variance is
                            ' added as actual minus budget, which is the negation of the
                            ' amount shown on the Total row. Example: 900 against 1,000 is
                            ' stored as -100 but shown as 100.00.
                            mExpense.GrandActualTotal += ((ExpenseActual * IIf(bIncome = True, -1, 1)))
                            ' Expense budget sums go into the Grand totals as summed.
                            mExpense.GrandBudgetTotal += ExpenseBudget
                            mExpense.GrandVarianceTotal += ExpensePerVarianceDecimal

                            mExpense.GrandYTDActualTotal += ((ExpenseYTDActual * IIf(bIncome = True, -1, 1)))
                            mExpense.GrandYTDBudgetTotal += ExpenseYTDBudget
                            mExpense.GrandYTDVarianceTotal += ExpenseYTDVariance
                            mExpense.GrandAnnualBudgetTotal += ExpenseAnnualBudget


                        End If 'Is Expense

                        ' Net Income

                        If bIsExpense = True Or bIsIncome = True Or bIsIncome = True Or bIsExpense = True Then
                            ' Income totals come in as negative amounts and expense totals as
                            ' positive, so negating their sum gives net income. Example:
                            ' income -1,500 and expense 900 give -(-600) = 600.
                            Dim decCurPerNetIncome As Decimal = (curPerActual + ExpenseActual) * -1
                            ' Budgets are combined by magnitude, whatever sign they carry. An
                            ' income budget of 1,400 and an expense budget of 1,000 net to
                            ' 400.
                            Dim decCurPerNetBudget As Decimal = Math.Abs(curPerBudget) - Math.Abs(ExpenseBudget)


                            ' The Net row uses the category name alone, whether it came from
                            ' income, expense or both.
                            sbydHTML.Append("<tr>")
                            ' The Net row keeps the cell order of the Total rows.
                            sbydHTML.Append("<td><u>Net ")
                            sbydHTML.Append(cat)
                            sbydHTML.Append("</u></td>")

                            sbydHTML.Append("<td align=""right"">")

                            ' A digit count of -1 lets regional settings choose the number of
                            ' decimals. The YTD net cells below always use 2.
                            sbydHTML.Append(FormatCurrency(decCurPerNetIncome, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                            sbydHTML.Append("</td>")
                            sbydHTML.Append("<td align=""right"">")
                            sbydHTML.Append(FormatCurrency(decCurPerNetBudget, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                            sbydHTML.Append("</td>")

                            ' curPercentString is shared by the period and YTD percent cells of
                            ' the Net row.
                            Dim curPercentString As String = ""
                            Dim curPerVarianceNet As Decimal = 0.00
                            ' bAddNegativeSign starts True. Only the expense-only case with
                            ' negative net figures clears it.
                            Dim bAddNegativeSign As Boolean = True
                            ' When net budget and net actual are both negative and the
                            ' category has no income part, the variance is the size of their
                            ' gap, made negative. The later income flip is then skipped.
                            ' Example: expense-only, actual 900 and budget 1,000 give net
                            ' actual -900 and net budget -1,000. That yields |-1,000 - -900| *
                            ' -1 = -100.
                            If decCurPerNetBudget < 0 And decCurPerNetIncome < 0 And Not bIsIncome Then
                                curPerVarianceNet = Math.Abs(decCurPerNetBudget - decCurPerNetIncome) * -1
                                bAddNegativeSign = False
                            Else
                                ' Income example: income actual -1,500 and budget 1,400 with no
                                ' expense give net actual 1,500 and net budget 1,400. That makes
                                ' 1,400 - 1,500 = -100, which the flip below turns into 100.
                                curPerVarianceNet = decCurPerNetBudget - decCurPerNetIncome
                            End If
                            If bAddNegativeSign Then
                                If bIsIncome = True Then
                                    curPerVarianceNet = curPerVarianceNet * -1
                                End If
                            End If

                            Dim curPerPercent As Decimal = 0.00

                            ' Continuing: 100 * 100 / 1,400 = 7.14 on the 0 to 100 scale, shown as
                            ' "7.14%".
                            If decCurPerNetBudget <> 0 Then
                                curPerPercent = ((curPerVarianceNet * 100 / decCurPerNetBudget))
                            Else
                                ' With a zero net budget there is no ratio. A positive net
                                ' actual shows "(100.00%)", and zero or negative shows
                                ' "100.00%".
                                curPerPercent = 100 * IIf(decCurPerNetIncome > 0, -1, 1)

                            End If


                            ' VB gives And precedence over Or, so this reads (variance < 0 And
                            ' percent > 0) Or (variance > 0 And percent < 0). It forces the
                            ' percent to carry the same sign as the variance. A negative net
                            ' budget would otherwise flip it: a variance of -100 over a budget
                            ' of -1,000 gives 10, which is turned into -10 and shown as
                            ' "(10.00%)".
                            If curPerVarianceNet < 0 And curPerPercent > 0 Or curPerVarianceNet > 0 And curPerPercent < 0 Then
                                curPerPercent = curPerPercent * -1
                            End If

                            ' The net percents are kept on a 0 to 100 scale, so they are
                            ' divided by 100 before FormatPercent scales them back.
                            curPercentString = FormatPercent((curPerPercent / 100), 2, True, True)


                            Select Case mVarianceType

                                Case VarianceTypes.Amount
                                    sbydHTML.Append("<td align=""right"">")
                                    ' The net variance is shown as computed, with no further sign
                                    ' change at display.
                                    sbydHTML.Append(FormatCurrency(curPerVarianceNet, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                Case VarianceTypes.Percent
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(curPercentString)
                                    sbydHTML.Append("</td>")
                                Case VarianceTypes.Both
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(curPerVarianceNet, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(curPercentString)
                                    sbydHTML.Append("</td>")
                            End Select


                            'YTD
                            sbydHTML.Append("<td>&nbsp;</td>") '(FORMAT side

                            ' YTD net actual and budget use the period formulas on the YTD
                            ' sums: negated actual sum, and income budget magnitude minus
                            ' expense budget magnitude.
                            Dim decYTDNetIncome As Decimal = (YTDActual + ExpenseYTDActual) * -1
                            ' Example: YTD income -5,500 and YTD expense 4,000 give net actual
                            ' 1,500, and budgets of 5,000 and 4,200 give net budget 800.
                            Dim decYTDNetBudget As Decimal = Math.Abs(YTDBudget) - Math.Abs(ExpenseYTDBudget)


                            sbydHTML.Append("<td align=""right"">")
                            sbydHTML.Append(FormatCurrency(decYTDNetIncome, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                            sbydHTML.Append("</td>") 'Actual
                            sbydHTML.Append("<td align=""right"">")
                            sbydHTML.Append(FormatCurrency(decYTDNetBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                            sbydHTML.Append("</td>") 'Budget

                            Dim decYTDNetVariance As Decimal = 0.00
                            ' bAddNegativeSign is reset, so the YTD flip is decided afresh from
                            ' the YTD figures.
                            bAddNegativeSign = True
                            If decYTDNetBudget < 0 And decYTDNetIncome < 0 And Not bIsIncome Then
                                decYTDNetVariance = Math.Abs(decYTDNetBudget - decYTDNetIncome) * -1
                                bAddNegativeSign = False
                            Else
                                ' Continuing the example: 800 - 1,500 = -700, flipped to 700
                                ' because the category has income. The percent is 700 * 100 / 800
                                ' = 87.5, shown as "87.50%".
                                decYTDNetVariance = decYTDNetBudget - decYTDNetIncome
                            End If
                            If bAddNegativeSign Then
                                If bIsIncome = True Then
                                    decYTDNetVariance = decYTDNetVariance * -1
                                End If
                            End If

                            Dim YTDPercent As Decimal = 0.00

                            If decYTDNetBudget <> 0 Then
                                ' Its sign is realigned with the variance below. It is negated for
                                ' categories with no income part. Expense-only example:
                                ' variance -100 over net budget -1,000 gives 10 * -1 = -10,
                                ' the same "(10.00%)" the period rule gives. An income
                                ' category with variance 200 over 400 stays at 50.
                                YTDPercent = ((decYTDNetVariance * 100 / decYTDNetBudget)) * IIf(Not bIsIncome, -1, 1)
                            Else
                                ' Same zero-budget rule as the period net percent.
                                YTDPercent = 100 * IIf(decYTDNetIncome > 0, -1, 1)

                            End If

                            ' Same sign alignment as the period net percent.
                            If decYTDNetVariance < 0 And YTDPercent > 0 Or decYTDNetVariance > 0 And YTDPercent < 0 Then
                                YTDPercent = YTDPercent * -1
                            End If

                            ' The string is reused. The period percent has already been
                            ' appended, so overwriting it here is safe.
                            curPercentString = FormatPercent((YTDPercent / 100), 2, True, True)

                            Select Case mVarianceType

                                Case VarianceTypes.Amount
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(decYTDNetVariance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                Case VarianceTypes.Percent
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(curPercentString)
                                    sbydHTML.Append("</td>")
                                Case VarianceTypes.Both
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(decYTDNetVariance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(curPercentString)
                                    sbydHTML.Append("</td>")
                            End Select

                            sbydHTML.Append("<td align=""right"">")
                            ' Annual budgets are summed as stored, with no sign flip. Income
                            ' 12,000 and expense 9,000 give 3,000.
                            sbydHTML.Append(FormatCurrency(AnnualBudget - ExpenseAnnualBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                            sbydHTML.Append("</td>") 'Annual Budget

                            sbydHTML.Append("</tr>")

                            ' A spacer row ends each category's Net block.
                            sbydHTML.Append("<tr><td colspan=""")
                            sbydHTML.Append(NumCol.ToString)
                            sbydHTML.Append(""">&nbsp;</td></tr>")


                        End If

                    Next cat

                    ' The Grand totals of mIncome and mExpense are added up in the loop above,
                    ' so this line must follow it.
                    AddNetIncomeLine(sbydHTML, mIncome, mExpense, "Operating Net Income", Nothing)
                    ' Spacer row between the operating net line and the reserve rows.
                    sbydHTML.Append("<tr><td>&nbsp;</td></tr>")


                    'Reserve
                    For Each cat As String In mARAllCategories

                        ' Same membership test, now against the reserve groups. Unlike the
                        ' operating loop, this loop writes no Net row per name. Reserve net is
                        ' written once, after the loop.
                        Dim bIsIncome As Boolean = False
                        Dim bIsExpense As Boolean = False

                        For Each oc As Common_Objects.Category In mReserveIncome.Categories
                            If oc.CategoryName = cat Then
                                bIsIncome = True
                                Exit For
                            End If
                        Next oc

                        For Each oc As Common_Objects.Category In mReserveExpense.Categories
                            If oc.CategoryName = cat Then
                                bIsExpense = True
                                Exit For
                            End If
                        Next oc


                        ' Fresh sums for each name, as in the operating loop.
                        Dim PerVarianceDecimal As Decimal = 0.00
                        Dim curPerActual As Decimal = 0.00
                        Dim curPerBudget As Decimal = 0.00
                        Dim YTDActual As Decimal = 0.00
                        Dim YTDBudget As Decimal = 0.00
                        Dim YTDVariance As Decimal = 0.00
                        Dim AnnualBudget As Decimal = 0.00
                        Dim curPerVariancePercent As Decimal = 0.00
                        Dim VariancePercentString As String = ""

                        Dim ExpensePerVarianceDecimal As Decimal = 0.00
                        Dim ExpenseActual As Decimal = 0.00
                        Dim ExpenseBudget As Decimal = 0.00
                        Dim ExpenseYTDActual As Decimal = 0.00
                        Dim ExpenseYTDBudget As Decimal = 0.00
                        Dim ExpenseYTDVariance As Decimal = 0.00
                        Dim ExpenseAnnualBudget As Decimal = 0.00
                        Dim VariancePercent As Decimal = 0.00
                        Dim ExpenseVariancePercentString As String = ""

                        Dim bIncome As Boolean = False


                        If bIsIncome Then
                            ' bIncome True gives the reserve income accounts the income signs and
                            ' percent rules.
                            bIncome = True
                            For Each re As Common_Objects.Category In mReserveIncome.Categories
                                If re.CategoryName = cat Then


                                    ' Reserve income category header, in the same form as the
                                    ' operating one.
                                    sbydHTML.Append("<tr><td colspan=""")
                                    sbydHTML.Append(NumCol.ToString)
                                    sbydHTML.Append("""><u>")
                                    sbydHTML.Append(re.CategoryName)
                                    sbydHTML.Append(" Income")
                                    sbydHTML.Append("</u></td></tr>")

                                    Dim AccountVariancePercent As Decimal = 0.00
                                    Dim AccountVariancePercentString As String = ""

                                    ' Reserve income account rows follow the operating income cell
                                    ' order.
                                    For Each ra As ReportAccount In re.ChildAccounts
                                        sbydHTML.Append("<tr>")
                                        sbydHTML.Append("<td>")
                                        sbydHTML.Append(ra.ToString)
                                        sbydHTML.Append("</td>")


                                        Dim AccountVarianceDecimal As Decimal = 0.00
                                        Dim AccountActualDecimal As Decimal = 0.00
                                        Dim AccountBudgetDecimal As Decimal = 0.00
                                        Dim AccountVarianceRound As Decimal = 0.00
                                        Dim AccountYearToDateActualDecimal As Decimal = 0.00
                                        Dim AccountYearToDateBudgetDecimal As Decimal = 0.00
                                        Dim AccountYearToDateVarianceDecimal As Decimal = 0.00
                                        Dim AccountAnnualBudgetDecimal As Decimal = 0.00

                                        ' Same sign and percent rules as the operating income
                                        ' accounts.
                                        If bIncome Then
                                            ' Example: reserve income total -2,200 against budget
                                            ' 2,000 gives 2,200 - 2,000 = 200 and 200 / 2,000 =
                                            ' 0.1, shown as "10.00%".
                                            AccountVarianceDecimal = (ra.Total * -1) - ra.Budgeted


                                            If Math.Abs(ra.Total) = ra.Budgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ra.Total = 0 And ra.Budgeted <> 0 Then
                                                AccountVariancePercent = -1
                                            ElseIf ra.Budgeted = 0 Then
                                                If ra.Total <> 0 Then
                                                    AccountVariancePercent = 1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ra.Budgeted / 100

                                            End If
                                        Else
                                            ' Expense rules, reached only when bIncome is False.
                                            AccountVarianceDecimal = (ra.Total) - ra.Budgeted

                                            If Math.Abs(ra.Total) = ra.Budgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ra.Total = 0 And ra.Budgeted <> 0 Then
                                                AccountVariancePercent = 1
                                            ElseIf ra.Budgeted = 0 Then
                                                If ra.Total <> 0 Then
                                                    AccountVariancePercent = -1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ra.Budgeted / 100 * -1

                                            End If
                                        End If

                                        AccountVariancePercentString = FormatPercent(AccountVariancePercent, 2, True, True)

                                        AccountActualDecimal += ra.Total
                                        AccountBudgetDecimal += ra.Budgeted
                                        AccountVarianceRound += AccountVarianceDecimal

                                        sbydHTML.Append("<td align=""right"">")
                                        ' Income actuals are shown negated, as in the operating
                                        ' rows.
                                        sbydHTML.Append(FormatCurrency(IIf(bIncome, ra.Total * -1, ra.Total), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ra.Budgeted, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")

                                        Select Case mVarianceType

                                            Case VarianceTypes.Amount
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Percent
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Both
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                        End Select

                                        ' Gap cell between the period and YTD blocks.
                                        sbydHTML.Append("<td>&nbsp;</td>")

                                        'YTD
                                        If bIncome Then
                                            ' YTD reuses the period variables, so the period
                                            ' cells above must be written first.
                                            AccountVarianceDecimal = (ra.YTDTotal * -1) - ra.YTDBudgeted


                                            If Math.Abs(ra.YTDTotal) = ra.YTDBudgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ra.YTDTotal = 0 And ra.YTDBudgeted <> 0 Then
                                                AccountVariancePercent = -1
                                            ElseIf ra.YTDBudgeted = 0 Then
                                                If ra.YTDTotal <> 0 Then
                                                    AccountVariancePercent = 1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ra.YTDBudgeted / 100

                                            End If
                                        Else
                                            AccountVarianceDecimal = (ra.YTDTotal) - ra.YTDBudgeted


                                            If Math.Abs(ra.YTDTotal) = ra.YTDBudgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ra.YTDTotal = 0 And ra.YTDBudgeted <> 0 Then
                                                AccountVariancePercent = 1
                                            ElseIf ra.YTDBudgeted = 0 Then
                                                If ra.YTDTotal <> 0 Then
                                                    AccountVariancePercent = -1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = (AccountVarianceDecimal * 100 / ra.YTDBudgeted / 100) * -1

                                            End If
                                        End If

                                        AccountVariancePercentString = FormatPercent(AccountVariancePercent, 2, True, True)



                                        AccountYearToDateActualDecimal += ra.YTDTotal
                                        AccountYearToDateBudgetDecimal += ra.YTDBudgeted
                                        AccountYearToDateVarianceDecimal += AccountVarianceDecimal

                                        ' YTD cells keep the period order and signs.
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(IIf(bIncome, ra.YTDTotal * -1, ra.YTDTotal), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ra.YTDBudgeted, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")


                                        Select Case mVarianceType

                                            Case VarianceTypes.Amount
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Percent
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Both
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                        End Select

                                        sbydHTML.Append("<td align=""right"">")
                                        ' Annual budget shown as stored.
                                        sbydHTML.Append(FormatCurrency(ra.AnnualBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")


                                        AccountAnnualBudgetDecimal += ra.AnnualBudget

                                        sbydHTML.Append("</tr>")


                                        ' Raw account values go into the reserve income sums.
                                        curPerActual += ra.Total
                                        YTDActual += ra.YTDTotal

                                        AnnualBudget += ra.AnnualBudget

                                        curPerBudget += ra.Budgeted
                                        YTDBudget += ra.YTDBudgeted

                                    Next ra

                                    'Print Total Income:
                                    sbydHTML.Append("<tr>")
                                    ' Reserve income Total row, laid out like the operating one.
                                    sbydHTML.Append("<td><u>Total ")
                                    sbydHTML.Append(re.CategoryName)
                                    sbydHTML.Append(" Income")
                                    sbydHTML.Append("</u></td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(IIf(bIncome, curPerActual * -1, curPerActual), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(curPerBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")


                                    ' Same category total and percent rules as the operating
                                    ' income block.
                                    PerVarianceDecimal = ((curPerActual * IIf(bIncome = True, -1, 1)) - curPerBudget)

                                    ' The zero-budget branch precedes the ratio, as in the
                                    ' operating block.
                                    If Math.Abs(curPerActual) = curPerBudget Then
                                        curPerVariancePercent = 0.00
                                    ElseIf curPerActual = 0 And AnnualBudget <> 0 Then
                                        curPerVariancePercent = -1
                                    ElseIf curPerBudget = 0 Then
                                        If curPerActual <> 0 Then
                                            curPerVariancePercent = 1
                                        Else
                                            curPerVariancePercent = 0.00
                                        End If
                                    Else

                                        curPerVariancePercent = ((PerVarianceDecimal * 100 / curPerBudget) / 100) * IIf(bIncome = True, 1, -1)

                                    End If

                                    VariancePercentString = FormatPercent(curPerVariancePercent, 2, True, True)

                                    Select Case mVarianceType
                                        Case VarianceTypes.Amount
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(IIf(bIncome, PerVarianceDecimal, PerVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Percent
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(VariancePercentString)
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Both
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(IIf(bIncome, PerVarianceDecimal, PerVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(VariancePercentString)
                                            sbydHTML.Append("</td>")
                                    End Select

                                    sbydHTML.Append("<td>&nbsp;</td>")


                                    ' Same YTD variance sign rule as the operating income block.
                                    YTDVariance = ((YTDActual * IIf(bIncome = True, -1, 1)) - YTDBudget)

                                    If Math.Abs(YTDActual) = YTDBudget Then
                                        curPerVariancePercent = 0.00
                                    ElseIf YTDActual = 0 And YTDBudget <> 0 Then
                                        curPerVariancePercent = -1
                                    ElseIf YTDBudget = 0 Then
                                        If YTDActual <> 0 Then
                                            curPerVariancePercent = 1
                                        Else
                                            curPerVariancePercent = 0.00
                                        End If
                                    Else

                                        curPerVariancePercent = (YTDVariance * 100 / YTDBudget / 100) * IIf(bIncome = True, 1, -1)

                                    End If

                                    VariancePercentString = FormatPercent(curPerVariancePercent, 2, True, True)


                                    sbydHTML.Append("<td align=""right"">")
                                    ' The YTD sum is negated for display, as in the operating
                                    ' Total row.
                                    sbydHTML.Append(FormatCurrency(YTDActual * IIf(bIncome, -1, 1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(YTDBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")

                                    Select Case mVarianceType
                                        Case VarianceTypes.Amount
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(YTDVariance * IIf(bIncome, 1, -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Percent
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(VariancePercentString)
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Both
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(YTDVariance * IIf(bIncome, 1, -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(VariancePercentString)
                                            sbydHTML.Append("</td>")
                                    End Select

                                    sbydHTML.Append("<td align=""right"">")
                                    ' Sum of the reserve income annual budgets for this name.
                                    sbydHTML.Append(FormatCurrency(AnnualBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")

                                    sbydHTML.Append("</tr>")


                                    sbydHTML.Append("<tr><td colspan=""")
                                    sbydHTML.Append(NumCol.ToString)
                                    sbydHTML.Append(""">&nbsp;</td></tr>")


                                End If
                            Next re

                            ' Same Grand total signs as operating income: the actual and
                            ' variance are added as displayed.
                            mReserveIncome.GrandActualTotal += ((curPerActual * IIf(bIncome = True, -1, 1)))
                            ' Reserve budget sums go into the Grand totals unchanged.
                            mReserveIncome.GrandBudgetTotal += curPerBudget
                            mReserveIncome.GrandVarianceTotal += PerVarianceDecimal
                            mReserveIncome.GrandYTDActualTotal += ((YTDActual * IIf(bIncome = True, -1, 1)))
                            mReserveIncome.GrandYTDBudgetTotal += YTDBudget
                            mReserveIncome.GrandYTDVarianceTotal += YTDVariance
                            mReserveIncome.GrandAnnualBudgetTotal += AnnualBudget

                        End If 'Is Income

                        ''EXPENSE


                        If bIsExpense Then
                            ' bIncome is cleared, so the reserve expense accounts take the expense
                            ' rules.
                            bIncome = False
                            For Each oe As Common_Objects.Category In mReserveExpense.Categories
                                If oe.CategoryName = cat Then


                                    ' Reserve expense category header.
                                    sbydHTML.Append("<tr><td colspan=""")
                                    sbydHTML.Append(NumCol.ToString)
                                    sbydHTML.Append("""><u>")
                                    sbydHTML.Append(oe.CategoryName)
                                    sbydHTML.Append(" Expense")
                                    sbydHTML.Append("</u></td></tr>")


                                    Dim AccountVariancePercent As Decimal = 0.00
                                    Dim AccountVariancePercentString As String = ""

                                    ' Reserve expense account rows follow the operating expense
                                    ' cell order.
                                    For Each ogl As ReportAccount In oe.ChildAccounts

                                        sbydHTML.Append("<tr>")
                                        sbydHTML.Append("<td>")
                                        sbydHTML.Append(ogl.ToString)
                                        sbydHTML.Append("</td>")

                                        Dim AccountVarianceDecimal As Decimal = 0.00
                                        Dim AccountActualDecimal As Decimal = 0.00
                                        Dim AccountBudgetDecimal As Decimal = 0.00
                                        Dim AccountVarianceRound As Decimal = 0.00
                                        Dim AccountYearToDateActualDecimal As Decimal = 0.00
                                        Dim AccountYearToDateBudgetDecimal As Decimal = 0.00
                                        Dim AccountYearToDateVarianceDecimal As Decimal = 0.00
                                        Dim AccountAnnualBudgetDecimal As Decimal = 0.00

                                        ' Same sign and percent rules as the operating expense
                                        ' accounts.
                                        If bIncome Then
                                            AccountVarianceDecimal = (ogl.Total * -1) - ogl.Budgeted

                                            If Math.Abs(ogl.Total) = ogl.Budgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ogl.Total = 0 And ogl.Budgeted <> 0 Then
                                                AccountVariancePercent = -1
                                            ElseIf ogl.Budgeted = 0 Then
                                                If ogl.Total <> 0 Then
                                                    AccountVariancePercent = 1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else
                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ogl.Budgeted / 100

                                            End If
                                        Else
                                            ' The operating expense example applies: 1,100 against
                                            ' 1,000 gives a variance of 100, a percent of
                                            ' "(10.00%)" and an amount cell of -100.
                                            AccountVarianceDecimal = (ogl.Total - ogl.Budgeted)

                                            If Math.Abs(ogl.Total) = ogl.Budgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ogl.Total = 0 And ogl.Budgeted <> 0 Then
                                                AccountVariancePercent = 1
                                            ElseIf ogl.Budgeted = 0 Then
                                                If ogl.Total <> 0 Then
                                                    AccountVariancePercent = -1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else
                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ogl.Budgeted / 100 * -1

                                            End If
                                        End If

                                        AccountVariancePercentString = FormatPercent(AccountVariancePercent, 2, True, True)


                                        AccountActualDecimal += ogl.Total
                                        AccountBudgetDecimal += ogl.Budgeted
                                        AccountVarianceRound += AccountVarianceDecimal

                                        sbydHTML.Append("<td align=""right"">")
                                        ' With bIncome False, the account total is written
                                        ' unchanged.
                                        sbydHTML.Append(FormatCurrency(IIf(bIncome, ogl.Total * -1, ogl.Total), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ogl.Budgeted, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")

                                        Select Case mVarianceType

                                            Case VarianceTypes.Amount
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Percent
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Both
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                        End Select

                                        sbydHTML.Append("<td>&nbsp;</td>")

                                        'YTD
                                        If bIncome Then

                                            ' YTD income rules, reached only when bIncome is True.
                                            AccountVarianceDecimal = (ogl.YTDTotal * -1) - ogl.YTDBudgeted

                                            If Math.Abs(ogl.YTDTotal) = ogl.YTDBudgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ogl.YTDTotal = 0 And ogl.YTDBudgeted <> 0 Then
                                                AccountVariancePercent = -1
                                            ElseIf ogl.YTDBudgeted = 0 Then
                                                If ogl.YTDTotal <> 0 Then
                                                    AccountVariancePercent = 1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = AccountVarianceDecimal * 100 / ogl.YTDBudgeted / 100

                                            End If
                                        Else
                                            AccountVarianceDecimal = (ogl.YTDTotal - ogl.YTDBudgeted)

                                            If Math.Abs(ogl.YTDTotal) = ogl.YTDBudgeted Then
                                                AccountVariancePercent = 0.00
                                            ElseIf ogl.YTDTotal = 0 And ogl.YTDBudgeted <> 0 Then
                                                AccountVariancePercent = 1
                                            ElseIf ogl.YTDBudgeted = 0 Then
                                                If ogl.YTDTotal <> 0 Then
                                                    AccountVariancePercent = -1
                                                Else
                                                    AccountVariancePercent = 0.00
                                                End If
                                            Else

                                                AccountVariancePercent = (AccountVarianceDecimal * 100 / ogl.YTDBudgeted / 100) * -1

                                            End If
                                        End If

                                        AccountVariancePercentString = FormatPercent(AccountVariancePercent, 2, True, True)


                                        AccountYearToDateActualDecimal += ogl.YTDTotal
                                        AccountYearToDateBudgetDecimal += ogl.YTDBudgeted
                                        AccountYearToDateVarianceDecimal += AccountVarianceDecimal


                                        sbydHTML.Append("<td align=""right"">")
                                        ' YTD actual, negated only for income.
                                        sbydHTML.Append(FormatCurrency(IIf(bIncome, ogl.YTDTotal * -1, ogl.YTDTotal), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")
                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ogl.YTDBudgeted, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")


                                        Select Case mVarianceType

                                            Case VarianceTypes.Amount
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Percent
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                            Case VarianceTypes.Both
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(FormatCurrency(IIf(bIncome, AccountVarianceDecimal, AccountVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                                sbydHTML.Append("</td>")
                                                sbydHTML.Append("<td align=""right"">")
                                                sbydHTML.Append(AccountVariancePercentString)
                                                sbydHTML.Append("</td>")
                                        End Select

                                        sbydHTML.Append("<td align=""right"">")
                                        sbydHTML.Append(FormatCurrency(ogl.AnnualBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                        sbydHTML.Append("</td>")

                                        AccountAnnualBudgetDecimal += ogl.AnnualBudget

                                        ' Raw account values go into the reserve expense sums.
                                        ExpenseActual += ogl.Total
                                        ExpenseYTDActual += ogl.YTDTotal

                                        ExpenseAnnualBudget += ogl.AnnualBudget

                                        ExpenseBudget += ogl.Budgeted
                                        ExpenseYTDBudget += ogl.YTDBudgeted

                                        sbydHTML.Append("</tr>")

                                    Next ogl

                                    'Print Total Expense:
                                    sbydHTML.Append("<tr>")
                                    ' Reserve expense Total row.
                                    sbydHTML.Append("<td><u>Total ")
                                    sbydHTML.Append(oe.CategoryName)
                                    sbydHTML.Append(" Expense")
                                    sbydHTML.Append("</u></td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(IIf(bIncome, ExpenseActual * -1, ExpenseActual), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(ExpenseBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")

                                    ' Same category total and percent rules as the operating
                                    ' expense block.
                                    ExpensePerVarianceDecimal = ((ExpenseActual * IIf(bIncome = True, -1, 1)) - ExpenseBudget)

                                    ' Same zero-actual split on ExpenseAnnualBudget as the
                                    ' operating expense total.
                                    If Math.Abs(ExpenseActual) = ExpenseBudget Then
                                        VariancePercent = 0.00
                                    ElseIf ExpenseActual = 0 And ExpenseAnnualBudget <> 0 And bIncome Then
                                        VariancePercent = -1
                                    ElseIf ExpenseActual = 0 And ExpenseAnnualBudget <> 0 And Not bIncome Then
                                        VariancePercent = 1
                                    ElseIf ExpenseBudget = 0 Then
                                        If ExpenseActual <> 0 Then
                                            VariancePercent = -1
                                        Else
                                            VariancePercent = 0.00
                                        End If
                                    Else

                                        VariancePercent = ((ExpensePerVarianceDecimal * 100 / ExpenseBudget) / 100) * IIf(bIncome = True, 1, -1)

                                    End If

                                    ExpenseVariancePercentString = FormatPercent(VariancePercent, 2, True, True)

                                    Select Case mVarianceType
                                        Case VarianceTypes.Amount
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(IIf(bIncome, ExpensePerVarianceDecimal, ExpensePerVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Percent
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(ExpenseVariancePercentString)
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Both
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(IIf(bIncome, ExpensePerVarianceDecimal, ExpensePerVarianceDecimal * -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(ExpenseVariancePercentString)
                                            sbydHTML.Append("</td>")
                                    End Select

                                    sbydHTML.Append("<td>&nbsp;</td>")


                                    ' Same YTD sign rule as the operating expense total.
                                    ExpenseYTDVariance = ((ExpenseYTDActual * IIf(bIncome = True, -1, 1)) - ExpenseYTDBudget)

                                    If Math.Abs(ExpenseYTDActual) = ExpenseYTDBudget Then
                                        VariancePercent = 0.00
                                    ElseIf ExpenseYTDActual = 0 And ExpenseYTDBudget <> 0 Then
                                        VariancePercent = 1
                                    ElseIf ExpenseYTDBudget = 0 Then
                                        If ExpenseYTDActual <> 0 Then
                                            VariancePercent = -1
                                        Else
                                            VariancePercent = 0.00
                                        End If

                                    Else
                                        VariancePercent = ((ExpenseYTDVariance * 100 / ExpenseYTDBudget) / 100) * IIf(bIncome = True, 1, -1)
                                    End If

                                    ExpenseVariancePercentString = FormatPercent(VariancePercent, 2, True, True)



                                    sbydHTML.Append("<td align=""right"">")
                                    ' With bIncome False, the YTD sum is shown as summed.
                                    sbydHTML.Append(FormatCurrency(ExpenseYTDActual * IIf(bIncome, -1, 1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")
                                    sbydHTML.Append("<td align=""right"">")
                                    sbydHTML.Append(FormatCurrency(ExpenseYTDBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")


                                    Select Case mVarianceType
                                        Case VarianceTypes.Amount
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(ExpenseYTDVariance * IIf(bIncome, 1, -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Percent
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(ExpenseVariancePercentString)
                                            sbydHTML.Append("</td>")
                                        Case VarianceTypes.Both
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(FormatCurrency(ExpenseYTDVariance * IIf(bIncome, 1, -1), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                            sbydHTML.Append("</td>")
                                            sbydHTML.Append("<td align=""right"">")
                                            sbydHTML.Append(ExpenseVariancePercentString)
                                            sbydHTML.Append("</td>")
                                    End Select

                                    sbydHTML.Append("<td align=""right"">")
                                    ' Sum of the reserve expense annual budgets for this name.
                                    sbydHTML.Append(FormatCurrency(ExpenseAnnualBudget, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                                    sbydHTML.Append("</td>")

                                    sbydHTML.Append("</tr>")


                                    sbydHTML.Append("<tr><td colspan=""")
                                    sbydHTML.Append(NumCol.ToString)
                                    sbydHTML.Append(""">&nbsp;</td></tr>")

                                End If
                            Next oe

                            ' As with operating expense, the actual is added as stored and the
                            ' variance as actual minus budget, the negation of the displayed
                            ' amount.
                            mReserveExpense.GrandActualTotal += ((ExpenseActual * IIf(bIncome = True, -1, 1)))
                            ' Reserve expense budget sums go into the Grand totals unchanged.
                            mReserveExpense.GrandBudgetTotal += ExpenseBudget
                            mReserveExpense.GrandVarianceTotal += ExpensePerVarianceDecimal

                            mReserveExpense.GrandYTDActualTotal += ((ExpenseYTDActual * IIf(bIncome = True, -1, 1)))
                            mReserveExpense.GrandYTDBudgetTotal += ExpenseYTDBudget
                            mReserveExpense.GrandYTDVarianceTotal += ExpenseYTDVariance
                            mReserveExpense.GrandAnnualBudgetTotal += ExpenseAnnualBudget


                        End If 'Is Expense

                    Next cat
                    ' Reserve net is written only when some reserve item exists. A spacer row
                    ' follows either way.
                    If mReserveExpense.HasItems Or mReserveIncome.HasItems Then
                        ' Receives the reserve groups whose Grand totals the loop above has just
                        ' added to.
                        AddNetIncomeLine(sbydHTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                    End If
                    sbydHTML.Append("<tr><td>&nbsp;</td></tr>")
                    ' Written last, after both loops have added to every Grand total. It is
                    ' written even when there are no reserve items.
                    AddTotalNetIncomeLine(sbydHTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)


                    ' These close the bodyStyle table and the outer table, matching the definition
                    ' layout.
                    sbydHTML.Append("</td></tr></table>")
                    sbydHTML.Append("</td></tr></table>")
                    sbydHTML.Append(vbNewLine)
                    sbydHTML.Append("</body></html>")
                    ' Like the definition layout, this branch assigns mHTML once, at the end.
                    mHTML = sbydHTML.ToString

                Catch ex As Exception
                    ' mHTML is left unchanged when this layout fails partway.
                    erMsg = ex.Message
                    Return False
                End Try


            End If


            ' Reached after either layout finishes with no False return.
            Return True

        Catch ex As Exception
            ' Only exceptions from the definition-driven layout reach this point. The fallback
            ' layout handles its own.
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' Throw with no argument rethrows the same exception with its stack trace.
            Throw
        Finally
            ' The Finally block runs on every exit, including the early False returns, so
            ' every run logs its elapsed time.
            stopWatch.Stop()
            ' The log entry uses the same category string as the Enter call at the start.
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function


End Class
