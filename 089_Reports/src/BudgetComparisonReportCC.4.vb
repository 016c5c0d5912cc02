' Builds the HTML body of a budget comparison report and appends it to mHTML, with the run timed
' and logged under "Shared.Report Execution". When a user report definition (mURD) is present, the
' column layout comes from its visible columns. A scan of those columns finds the first unbroken
' runs of period and year-to-date columns, so each run can get one spanning date heading, and
' switches mVarianceType to Both when several period variance columns are shown. Without a
' definition, a fixed nine-column layout is written. Both layouts then pass the income, expense
' and reserve groups to AddPrimaryObjSection in order and close with AddNetIncomeLine and
' AddTotalNetIncomeLine rows.
#Region "Imports"
Imports System.Text
Imports System.Reflection
Imports Common_Objects
Imports Common_Objects.StaticMethods
Imports Delinquency
Imports CommonClasses
Imports CommonClasses.ReportBase
Imports CommonClasses.ReportBase.sReportName
Imports CommonClasses.ReportBase.sReportDescription
Imports CommonClasses.ReportDefaults
Imports System.Data.SqlClient
Imports StaticObjects
Imports DevExpress.Utils
Imports LoggingService
#End Region

Partial Public Class BudgetComparisonReportCC
    Inherits ReportBase

#Region "Instance Variables"

    ''' <summary>
    ''' Start of the fiscal year, read here as the first date of the year-to-date range in both
    ''' layouts; this method never assigns it, so it must be set before RunHTMLReport is called.
    ''' </summary>
    Private mFYStartDate As Date

#End Region

#Region "Report Function and Dialog"

#Region "Run HTML Report"
    ''' <summary>
    ''' Returns False with erMsg filled when building the HTML fails inside either layout branch;
    ''' any other exception is logged as a fault and rethrown.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The ByRef String type is needed to match the erMsg parameter, because GetMethod matches
        ' parameter types exactly and would return Nothing for a plain String.
        Dim timedMethod As MethodBase = GetType(BudgetComparisonReportCC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(timedMethod, "Shared.Report Execution", True)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' These three flags stay True and are passed unchanged to every AddPrimaryObjSection
            ' call in both layouts.
            Dim includeAdjust = True
            Dim includeBlank As Boolean = True

            Dim hasPrimaryType = True
            If mURD IsNot Nothing Then

                ' A title already set on the report wins; the definition's name fills it only when
                ' the title is empty.
                If mURD.ReportName <> "" And ReportTitle = "" Then
                    ReportTitle = mURD.ReportName
                End If

                Try

                    Dim mFile As New StringBuilder

                    mFile.Append("<table width = ""100%"" border = ""0"">")
                    mFile.Append(vbCrLf)
                    mFile.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                    ' Every full-width header row spans all visible columns of the definition,
                    ' blank spacer columns included.
                    Dim colspan As Integer = mURD.VisibleColumnCount

                    Dim standardColWid As String = """25%"""
                    ' The percentage left after the 25% of standardColWid, less 0.5 for each blank
                    ' column, is shared among the normal columns other than one, e.g. 2 blanks and
                    ' 7 normal columns give (75 - 1) / 6 / 100 = 0.1233, formatted as "12%" and
                    ' wrapped in quotes for the HTML attribute.
                    Dim standardBudgetCol As String = """" & FormatPercent((75 - Math.Round(mURD.VisibleBlankColumnCount * 0.5, 2)) / (mURD.VisibleNormColumnCount - 1) / 100, 0).ToString & """"
                    ' The 0.5% here matches the half percent per blank column taken off in the
                    ' width formula above.
                    standardBlankColWid = """.5%"""

                    mFile.Append("<thead>")
                    mFile.Append("<tr><td class=""header"" colspan=""")
                    mFile.Append(colspan.ToString)
                    mFile.Append(""">")
                    mFile.Append(ClientName)
                    mFile.Append("</th></tr>")
                    mFile.Append("<tr><td class=""header""  colspan=""")
                    mFile.Append(colspan.ToString)
                    mFile.Append(""">")
                    mFile.Append(ReportTitle)
                    mFile.Append("</th></tr>")
                    mFile.Append("<tr><td class=""header""  colspan=""")
                    mFile.Append(colspan.ToString)
                    mFile.Append(""">")
                    mFile.Append(mPostingStart.ToShortDateString)
                    mFile.Append(" - ")
                    mFile.Append(mPostingEnd.ToShortDateString)
                    mFile.Append("</td></tr>")
                    mFile.Append("<tr><td>&nbsp;</td></tr>")

                    'set up spanning column heading
                    Dim columnStartPer As Integer = -1
                    Dim columnEndPer As Integer = -1
                    Dim writeHeadingPer As Boolean = False

                    Dim columnStartYTD As Integer = -1
                    Dim columnEndYTD As Integer = -1
                    Dim writeHeadingYTD As Boolean = False


                    ' Counts period variance columns and records the start and end list indexes of
                    ' the first period run and the first year-to-date run; columns with Include
                    ' off are skipped and neither start nor break a run.
                    Dim varColumns As Integer = 0
                    For Each ucol As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                        If ucol.Include Then

                            If ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance Then
                                varColumns = varColumns + 1
                            ElseIf ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent Then
                                varColumns = varColumns + 1
                            End If

                            ' A period column closes any open year-to-date run, then starts the
                            ' period run if none was started, or extends its end while the run is
                            ' still open; once the run is closed, later period columns leave it
                            ' unchanged.
                            If ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual Or ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget Or ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance Or ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent Then
                                writeHeadingYTD = False
                                If columnStartPer = -1 Then
                                    writeHeadingPer = True
                                    columnStartPer = mURD.URDVisibleColumns.IndexOf(ucol)
                                    columnEndPer = mURD.URDVisibleColumns.IndexOf(ucol)
                                ElseIf writeHeadingPer = True Then
                                    columnEndPer = mURD.URDVisibleColumns.IndexOf(ucol)
                                End If
                            ElseIf ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual Or ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget Or ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance Or ucol.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent Then
                                writeHeadingPer = False
                                If columnStartYTD = -1 Then
                                    writeHeadingYTD = True
                                    columnStartYTD = mURD.URDVisibleColumns.IndexOf(ucol)
                                    columnEndYTD = mURD.URDVisibleColumns.IndexOf(ucol)
                                ElseIf writeHeadingYTD = True Then
                                    columnEndYTD = mURD.URDVisibleColumns.IndexOf(ucol)
                                End If
                            ElseIf ucol.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                'do nothing
                            Else
                                ' Any other column type closes both runs.
                                writeHeadingPer = False
                                writeHeadingYTD = False
                            End If
                        End If

                    Next
                    ' Only period variance columns are counted here. Two or more of them switch to
                    ' Both.
                    If varColumns > 1 Then
                        ' The value is only raised to Both here and never lowered, so with zero or
                        ' one period variance column mVarianceType keeps whatever it held before.
                        mVarianceType = BudgetComparisonReport.VarianceTypes.Both
                    End If

                    ' The flags are reset so the heading loop can use them as in-run state.
                    ' The heading row is written when a period run or a YTD run was found.
                    writeHeadingPer = False
                    writeHeadingYTD = False
                    Dim writeHeadingSpecial As Boolean = False
                    ' Start and end are always set together in the scan, so either run being found
                    ' is enough to write the spanning heading row.
                    If (columnStartYTD <> -1 And columnEndYTD <> -1) Or (columnStartPer <> -1 And columnEndPer <> -1) Then
                        writeHeadingSpecial = True
                    End If

                    'write column heading
                    If writeHeadingPer Or writeHeadingSpecial Then
                        mFile.Append("<tr>")

                        ' writeHeadingPer was just reset to False, so writeHeadingSpecial alone
                        ' decides whether this row is written. Per index, a run's start writes one
                        ' spanning cell, indexes up to its end write nothing, and all others write
                        ' a blank cell, e.g. runs 1 to 2 and 4 to 5 over six columns give cells of
                        ' widths 1, 2, 1, 2, which is 6 in total.
                        For colCnt As Integer = 0 To mURD.VisibleColumnCount - 1
                            Dim writeBlanks As Boolean = True
                            ' The spanning cell's colspan covers every column from the start index
                            ' to the end index, inclusive.
                            If colCnt = columnStartPer Then
                                writeHeadingPer = True
                                mFile.Append("<td align=""center"" colspan=""")
                                mFile.Append((columnEndPer - columnStartPer + 1).ToString)
                                mFile.Append(""" ><p class=""BorderAround"">")
                                mFile.Append(mPostingStart.ToShortDateString)
                                mFile.Append(" - ")
                                mFile.Append(mPostingEnd.ToShortDateString)
                                mFile.Append("</p></td>")
                                writeBlanks = False
                            End If
                            If colCnt = columnEndPer Then
                                writeHeadingPer = False
                                writeBlanks = False
                            End If
                            If colCnt = columnStartYTD Then
                                writeHeadingYTD = True
                                mFile.Append("<td align=""center"" colspan=""")
                                mFile.Append((columnEndYTD - columnStartYTD + 1).ToString)
                                mFile.Append(""" ><p class=""BorderAround"">")
                                ' The year-to-date span runs from the fiscal-year start to the
                                ' same end date as the period span.
                                mFile.Append(mFYStartDate.ToShortDateString)
                                mFile.Append(" - ")
                                mFile.Append(mPostingEnd.ToShortDateString)
                                mFile.Append("</p></td>")
                                writeBlanks = False
                            End If
                            If colCnt = columnEndYTD Then
                                writeHeadingYTD = False
                                writeBlanks = False
                            End If
                            If writeBlanks Then
                                ' With no run found, start and end stay -1 and no index lies
                                ' strictly between them, so every column outside the spans gets
                                ' its blank cell.
                                If colCnt > columnStartPer And colCnt < columnEndPer Then
                                    writeBlanks = False
                                End If
                                If colCnt > columnStartYTD And colCnt < columnEndYTD Then
                                    writeBlanks = False
                                End If
                            End If

                            If writeBlanks Then
                                mFile.Append("<td>&nbsp;</td>")
                            End If
                        Next
                        mFile.Append("</tr>")
                    End If

                    ' Starts as Blank, so blank columns before the first real column get the class
                    ' "Blank"; afterwards each blank column takes the class of the nearest
                    ' non-blank column to its left.
                    Dim columnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    mFile.Append("<tr>")
                    For Each ucol As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                        If ucol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            columnType = ucol.ColumnType
                        Else
                            ' This writes into the definition's own column object, so the display
                            ' name stays "&nbsp;" after this report runs.
                            ucol.DisplayName = "&nbsp;"
                        End If

                        mFile.Append("<th class=""")
                        ' The CSS class is the enum member's name, so the stylesheet must use
                        ' those names for per-type column styling.
                        mFile.Append(columnType.ToString)
                        mFile.Append(""" width=""")
                        ' Only blank columns get the narrow width; every other column, the first
                        ' one included, gets the computed budget width rather than standardColWid.
                        mFile.Append(IIf(ucol.ColumnType = UserReportDefinition.ColumnTypes.Blank, standardBlankColWid, standardBudgetCol))
                        mFile.Append(""" align=""")
                        mFile.Append(ucol.HeaderAlign)
                        mFile.Append(""">")
                        mFile.Append(ucol.DisplayName)
                        mFile.Append("</th>")
                    Next
                    mFile.Append("</tr>")
                    mFile.Append("</thead>")
                    ' Unlike the fixed layout, income and expense are passed in whether or not
                    ' they have items, and no operating net income row follows them here. On
                    ' failure the callee's erMsg is returned as is.
                    If Not AddPrimaryObjSection(mIncome, mFile, standardColWid, standardBudgetCol, colspan, Nothing, Nothing, hasPrimaryType, includeAdjust, includeBlank, erMsg) Then
                        Return False
                    End If
                    If Not AddPrimaryObjSection(mExpense, mFile, standardColWid, standardBudgetCol, colspan, Nothing, Nothing, hasPrimaryType, includeAdjust, includeBlank, erMsg) Then
                        Return False
                    End If
                    ' The reserve block, its spacer row and its net income row appear only when at
                    ' least one reserve group has items.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        mFile.Append("<tr><td>&nbsp;</td></tr>")
                        If mReserveIncome.HasItems Then
                            If Not AddPrimaryObjSection(mReserveIncome, mFile, standardColWid, standardBudgetCol, colspan, Nothing, Nothing, hasPrimaryType, includeAdjust, includeBlank, erMsg) Then
                                Return False
                            End If
                        End If
                        If mReserveExpense.HasItems Then
                            If Not AddPrimaryObjSection(mReserveExpense, mFile, standardColWid, standardBudgetCol, colspan, Nothing, Nothing, hasPrimaryType, includeAdjust, includeBlank, erMsg) Then
                                Return False
                            End If
                        End If
                        AddNetIncomeLine(mFile, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                    End If

                    mFile.Append("<tr><td>&nbsp;</td></tr>")
                    ' The grand total row is always written and takes all four groups, so it also
                    ' covers reserve groups with no items.
                    AddTotalNetIncomeLine(mFile, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
                    mFile.Append("</td></tr></table>")
                    mFile.Append("</td></tr></table>")
                    mFile.Append(vbCrLf)
                    ' Appends rather than replaces, so running the report twice on the same
                    ' instance repeats the body in mHTML.
                    mHTML &= mFile.ToString

                Catch ex As Exception
                    ' Returning from here still passes through the outer Finally, so timing is
                    ' logged for failed runs as well.
                    erMsg = ex.Message
                    Return False
                End Try

            Else
                Try

                    Dim mFile As New StringBuilder

                    mFile.Append("<table width = ""100%"" border = ""0"">")
                    mFile.Append(vbCrLf)
                    mFile.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                    ' Nine columns: a label column, period Actual, Budget and Variance, a spacer,
                    ' year-to-date Actual, Budget and Variance, then Annual Budget.
                    Dim colspan As Integer = 9

                    ' Passed in the same argument positions as the first layout's standardColWid
                    ' and standardBudgetCol, so 25% again goes first and 8% fills the slot for
                    ' per-column width.
                    Dim standardBudgetCol As String = """25%"""
                    Dim standardBlankCol As String = """8%"""

                    mFile.Append("<thead>")
                    mFile.Append("<tr><td class=""header"" colspan=""")
                    mFile.Append(colspan.ToString)
                    mFile.Append(""">")
                    mFile.Append(ClientName)
                    mFile.Append("</th></tr>")
                    mFile.Append("<tr><td class=""header""  colspan=""")
                    mFile.Append(colspan.ToString)
                    mFile.Append(""">")
                    mFile.Append(ReportTitle)
                    mFile.Append("</th></tr>")
                    mFile.Append("<tr><td class=""header""  colspan=""")
                    mFile.Append(colspan.ToString)
                    mFile.Append(""">")
                    mFile.Append(mPostingStart.ToShortDateString)
                    mFile.Append(" - ")
                    mFile.Append(mPostingEnd.ToShortDateString)
                    mFile.Append("</td></tr>")
                    ' The spanning row gives cells of widths 1, 3, 1 and 3, eight columns in all,
                    ' so the Annual Budget column has no spanning heading above it.
                    mFile.Append("<tr><td></td>")
                    mFile.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">")
                    mFile.Append(mPostingStart.ToShortDateString)
                    mFile.Append(" - ")
                    mFile.Append(mPostingEnd.ToShortDateString)
                    mFile.Append("</p></td>")
                    mFile.Append("<td></td>")
                    mFile.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">")
                    mFile.Append(mFYStartDate.ToShortDateString)
                    mFile.Append(" - ")
                    mFile.Append(mPostingEnd.ToShortDateString)
                    mFile.Append("</p></td>")
                    mFile.Append("</tr>")

                    'write column heading
                    mFile.Append("<tr>")
                    mFile.Append("<td>&nbsp;</td>")
                    mFile.Append("<th align=""right"">Actual</th>")
                    mFile.Append("<th align=""right"">Budget</th>")
                    mFile.Append("<th align=""right"">Variance</th>")
                    mFile.Append("<td>&nbsp;</td>")
                    mFile.Append("<th align=""right"">Actual</th>")
                    mFile.Append("<th align=""right"">Budget</th>")
                    mFile.Append("<th align=""right"">Variance</th>")
                    mFile.Append("<th align=""right"">Annual Budget</th>")
                    mFile.Append("</tr>")
                    mFile.Append("</thead>")
                    ' In this layout each group is written only when it has items, and the
                    ' operating net income row below is written in every case.
                    If mIncome.HasItems Then
                        If Not AddPrimaryObjSection(mIncome, mFile, standardBudgetCol, standardBlankCol, colspan, Nothing, Nothing, hasPrimaryType, includeAdjust, includeBlank, erMsg) Then
                            Return False
                        End If
                    End If
                    If mExpense.HasItems Then
                        If Not AddPrimaryObjSection(mExpense, mFile, standardBudgetCol, standardBlankCol, colspan, Nothing, Nothing, hasPrimaryType, includeAdjust, includeBlank, erMsg) Then
                            Return False
                        End If
                    End If

                    ' Placed between the operating groups and the reserve block so it totals only
                    ' income and expense.
                    AddNetIncomeLine(mFile, mIncome, mExpense, "Operating Net Income", Nothing)

                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        mFile.Append("<tr><td>&nbsp;</td></tr>")
                        If mReserveIncome.HasItems Then
                            If Not AddPrimaryObjSection(mReserveIncome, mFile, standardBudgetCol, standardBlankCol, colspan, Nothing, Nothing, hasPrimaryType, includeAdjust, includeBlank, erMsg) Then
                                Return False
                            End If
                        End If
                        If mReserveExpense.HasItems Then
                            If Not AddPrimaryObjSection(mReserveExpense, mFile, standardBudgetCol, standardBlankCol, colspan, Nothing, Nothing, hasPrimaryType, includeAdjust, includeBlank, erMsg) Then
                                Return False
                            End If
                        End If
                        AddNetIncomeLine(mFile, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                        ' This spacer is written only with the reserve block; the total row always
                        ' has its own spacer after it.
                        mFile.Append("<tr><td>&nbsp;</td></tr>")
                    End If


                    AddTotalNetIncomeLine(mFile, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
                    mFile.Append("<tr><td>&nbsp;</td></tr>")
                    mFile.Append("</td></tr></table>")
                    mFile.Append("</td></tr></table>")
                    mFile.Append(vbCrLf)
                    mHTML &= mFile.ToString

                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
            End If

            ' Reached only when the chosen branch finished without returning False.
            Return True

        Catch ex As Exception
            ' The fault is logged with the same method identity used by Enter, and Throw rethrows
            ' the exception with its original stack trace.
            MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            ' Runs on every exit path, including the early Return False paths, so each call logs
            ' its elapsed time.
            methodTimer.Stop()
            MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
#End Region

#End Region

End Class
