' Builds one HTML table row of net figures for a budget comparison report, where each figure is an
' income grand total minus the matching expense grand total. When a user report definition (mURD)
' is present, the row follows its visible columns in order with one cell per column. Otherwise a
' fixed sequence of cells is written, and mVarianceType chooses which variance cells appear.
' Period and year-to-date variance percentages come from the net variance and net budget, with
' special cases for zero values, and are formatted by FormatPercent. The row is appended to the
' caller's StringBuilder.
Imports System.Data.SqlClient
Imports CommonClasses
Imports Common_Objects

Partial Public Class BudgetComparisonReportAltSort
    Inherits ReportBase


    '************************** Dim user report definition objects ****************************************

    Private Sub AddNetIncomeLine(ByRef HTML As System.Text.StringBuilder, ByVal PrimObjIncome As PrimaryType,
                                 ByVal PrimObjExpense As PrimaryType, ByVal NetLabel As String, ByRef dt As System.Data.DataTable)

        ' Both branches compute the same net totals and percentages. A change to one calculation
        ' therefore has to be repeated in all four percentage blocks: period and YTD in each
        ' branch.
        If mURD IsNot Nothing Then
            Dim periodVariancePct As Decimal = 0
            Dim formattedPeriodVariancePct As String = ""
            Dim periodVariance As Decimal = 0
            Dim periodBudget As Decimal = 0
            Dim periodActual As Decimal = 0

            ' Each net value is income minus expense. For example, an income actual of 12,000 and
            ' an expense actual of 9,000 give a net period actual of 3,000.
            periodActual = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal
            periodBudget = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal
            periodVariance = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal

            ' Actual equal to budget shows 0% without dividing. For example, actual 500 against
            ' budget 500 gives 0%, while actual -500 against budget 500 gives -200%.
            If periodActual = periodBudget Then
                periodVariancePct = 0
            ElseIf periodActual = 0 And periodBudget <> 0 Then
                ' A zero actual against a nonzero budget is forced to -1. FormatPercent shows this
                ' as (100.00%) because negative values are put in parentheses.
                periodVariancePct = -1
            ElseIf periodBudget = 0 Then
                ' A zero budget cannot be divided by, so a nonzero actual against it is shown as
                ' 1, which formats as 100.00%.
                If periodActual <> 0 Then
                    periodVariancePct = 1
                Else
                    periodVariancePct = 0
                End If
            Else
                ' The percentage is the net variance divided by the net budget. The *100 and /100
                ' cancel, leaving a fraction for FormatPercent. For example, a variance of 30 on a
                ' budget of 120 gives 0.25, shown as 25.00%. The numerator is the variance total
                ' rather than actual minus budget, so the sign follows however those totals were
                ' built.
                periodVariancePct = ((periodVariance * 100) / periodBudget) / 100
            End If

            ' The format uses two decimals and no leading zero, so 0.005 shows as .50%, and
            ' negative values appear in parentheses.
            formattedPeriodVariancePct = FormatPercent(periodVariancePct, 2, TriState.False, TriState.True, TriState.UseDefault)

            Dim YTDActual As Decimal = 0
            Dim YTDBudget As Decimal = 0
            Dim YTDVariance As Decimal = 0
            Dim YTDVariancePct As Decimal = 0
            Dim formattedYTDVariancePct As String = ""
            ' The year-to-date percentage repeats the period rules on the YTD grand totals, so
            ' both percentage cells share the same zero cases.
            YTDActual = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal
            YTDBudget = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal
            YTDVariance = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal
            If YTDActual = YTDBudget Then
                YTDVariancePct = 0
            ElseIf YTDActual = 0 And YTDBudget <> 0 Then
                YTDVariancePct = -1
            ElseIf YTDBudget = 0 Then
                If YTDActual <> 0 Then
                    YTDVariancePct = 1
                Else
                    YTDVariancePct = 0
                End If
            Else
                YTDVariancePct = ((YTDVariance * 100) / YTDBudget) / 100
            End If
            formattedYTDVariancePct = FormatPercent(YTDVariancePct, 2, TriState.False, TriState.True, TriState.UseDefault)

            HTML.Append("<tr>")

            ' lastCol holds the type of the most recent non-blank column, so a blank spacer cell
            ' takes the styling of the column to its left. It stays Blank for any spacer that
            ' comes before the first real column.
            Dim lastCol As UserReportDefinition.ColumnTypes = Reports.UserReportDefinition.ColumnTypes.Blank

            For Each col As Reports.UserReportDefinition.URDCol In mURD.URDVisibleColumns

                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                    lastCol = col.ColumnType
                End If

                Select Case col.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The accounts column carries the caller's label instead of an amount. Its
                        ' CSS class is "total" plus the column type name, while amount cells use
                        ' "amounttotal" plus the type name.
                        HTML.Append("<td class=""total" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & NetLabel & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        ' Remaining budget is the net annual budget less the net YTD actual. For
                        ' example, an annual budget of 10,000 and a YTD actual of 6,500 give
                        ' 3,500.
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) - (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal), 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        ' Percentage cells reuse the strings formatted above rather than
                        ' formatting the values again.
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & formattedPeriodVariancePct & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & formattedYTDVariancePct & "</td>")
                    Case UserReportDefinition.ColumnTypes.Blank
                        ' A spacer's class is named after lastCol and the spacer takes the fixed
                        ' width standardBlankColWid. For example, a blank that follows the
                        ' accounts column gets class amounttotalBudgetComparisonAccounts.
                        HTML.Append("<td class=""amounttotal" & lastCol.ToString & """ width=""" & standardBlankColWid & """ align=""" & col.TextAlign & """>&nbsp;</td>")
                    Case Else
                        ' Any other column type still gets an empty cell, so the row keeps one
                        ' cell per visible column. Only this case adds a line break.
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(vbNewLine)
                End Select
            Next
            HTML.Append("</tr>")
        Else
            ' Without a definition, the layout is fixed: label, period actual, period budget,
            ' period variance cells, an empty spacer, YTD actual, YTD budget, YTD variance cells
            ' and annual budget. Every amount cell uses class grand with right alignment.
            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            HTML.Append("</td>")
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            HTML.Append("</td>")
            ' The period percentage is computed here with the same rules as in the definition
            ' branch. The actual and budget cells above were already written directly from the
            ' grand totals.
            Dim periodVariancePct As Decimal = 0
            Dim formattedPeriodVariancePct As String = ""
            Dim periodVariance As Decimal = 0
            Dim periodBudget As Decimal = 0
            Dim periodActual As Decimal = 0

            periodActual = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal
            periodBudget = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal
            periodVariance = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal

            If periodActual = periodBudget Then
                periodVariancePct = 0
            ElseIf periodActual = 0 And periodBudget <> 0 Then
                periodVariancePct = -1
            ElseIf periodBudget = 0 Then
                If periodActual <> 0 Then
                    periodVariancePct = 1
                Else
                    periodVariancePct = 0
                End If
            Else
                periodVariancePct = ((periodVariance * 100) / periodBudget) / 100
            End If

            formattedPeriodVariancePct = FormatPercent(periodVariancePct, 2, TriState.False, TriState.True, TriState.UseDefault)

            ' mVarianceType decides whether the variance appears as an amount, a percentage or
            ' both, and Both writes two cells. Any other value writes no variance cell, which
            ' makes the row shorter.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(FormatCurrency(periodVariance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    HTML.Append("</td>")
                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(formattedPeriodVariancePct)
                    HTML.Append("</td>")
                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(FormatCurrency(periodVariance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    HTML.Append("</td>")
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(formattedPeriodVariancePct)
                    HTML.Append("</td>")
            End Select
            ' An empty cell separates the period group from the year-to-date group.
            HTML.Append("<td></td>")
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            HTML.Append("</td>")
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            HTML.Append("</td>")

            ' The same zero handling as the period percentage is applied here to the YTD net
            ' totals.
            Dim YTDActual As Decimal = 0
            Dim YTDBudget As Decimal = 0
            Dim YTDVariance As Decimal = 0
            Dim YTDVariancePct As Decimal = 0
            Dim formattedYTDVariancePct As String = ""
            YTDActual = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal
            YTDBudget = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal
            YTDVariance = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal
            If YTDActual = YTDBudget Then
                YTDVariancePct = 0
            ElseIf YTDActual = 0 And YTDBudget <> 0 Then
                YTDVariancePct = -1
            ElseIf YTDBudget = 0 Then
                If YTDActual <> 0 Then
                    YTDVariancePct = 1
                Else
                    YTDVariancePct = 0
                End If
            Else
                YTDVariancePct = ((YTDVariance * 100) / YTDBudget) / 100
            End If
            formattedYTDVariancePct = FormatPercent(YTDVariancePct, 2, TriState.False, TriState.True, TriState.UseDefault)

            ' The variance choice matches the period group, so Both adds two YTD cells here as
            ' well.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(FormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    HTML.Append("</td>")
                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(formattedYTDVariancePct)
                    HTML.Append("</td>")
                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(FormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                    HTML.Append("</td>")
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(formattedYTDVariancePct)
                    HTML.Append("</td>")
            End Select
            ' The net annual budget is the last cell, after the year-to-date group.
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If

    End Sub

End Class
