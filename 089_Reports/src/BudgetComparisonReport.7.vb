' Writes the closing net income row of the budget comparison HTML report into the caller's
' StringBuilder. Each money figure is net income, combined as income minus expense plus reserve
' income minus reserve expense, and the four summary objects supply the period, year-to-date and
' annual grand totals. When a user report definition is loaded, its visible columns decide which
' cells appear and in what order, and the method returns once that row is closed. Otherwise it
' writes a fixed layout: label, period figures, a spacer, year-to-date figures, then the annual
' budget, with the variance cells set by the variance type field.
#Region "Imports"

Imports System.Data.SqlClient
Imports CommonClasses
Imports System.Math
Imports CommonObjects
Imports CaliberData
Imports StaticObjects
Imports System.Text

#End Region

Partial Public Class BudgetComparisonReport
    Inherits ReportBase


#Region " Enumerations "
    ''' <summary>
    ''' Chooses which variance cells the fixed layout writes: Amount gives a currency cell, Percent
    ''' gives a percentage cell, and Both gives the currency cell followed by the percentage cell.
    ''' </summary>
    Public Enum VarianceTypes
        Amount
        Percent
        Both
    ' Names the 005 (Caliber) files use.
    ActualVsBudget = 3
    End Enum

#End Region

#Region " Private Members "

#End Region

#Region "Private Methods"

#Region " AddTotalNetIncomeLine() "
    ''' <summary>
    ''' Add the totals at the end of the report.
    ''' </summary>
    ''' <param name="financialReportsHTML">The StringBuilder in which we are writing the HTML report </param>
    ''' <param name="PrimObjIncome">Primary object of type Income containing the summary totals for the Income groupings. </param>
    ''' <param name="PrimObjExpense">Primary object of type Expense containing the summary totals for the Expense groupings. </param>
    ''' <param name="PrimObjResIncome">Primary object of type Reserve Income containing the summary totals for the Reserve Income groupings. </param>
    ''' <param name="PrimObjResExpense">Primary object of type Reserve Expenses containing the summary totals for the Reserve Expense groupings. </param>
    ''' <param name="dt">The datatable created by the report for the report. </param>
    ''' <remarks>
    ''' </remarks>

    Private Sub AddTotalNetIncomeLine(ByRef financialReportsHTML As StringBuilder, ByVal PrimObjIncome As Common_Objects.PrimaryType, ByVal PrimObjExpense As Common_Objects.PrimaryType, ByVal PrimObjResIncome As Common_Objects.PrimaryType, ByVal PrimObjResExpense As Common_Objects.PrimaryType, ByRef dt As DataTable)
        'Built out to accommodate custom report definitions
        If mURD IsNot Nothing Then
            ' Locals for the custom-definition path. Both percentage strings are built before any
            ' cell is written because the definition can place those columns anywhere in the row.
            Dim urdPercent As Decimal = 0
            Dim urdVarianceText As String = String.Empty
            Dim ytdVarianceText As String = String.Empty
            Dim urdNetTotal As Decimal = 0
            Dim urdBudgetTotal As Decimal = 0
            Dim urdVarianceTotal As Decimal = 0
            ' Combines the period totals into one net figure. For example, income 5000, expense
            ' 3000, reserve income 200 and reserve expense 100 give 5000 - 3000 + 200 - 100 =
            ' 2100.
            urdNetTotal = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal
            urdBudgetTotal = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal
            urdVarianceTotal = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal
            'Calculate percentages
            If urdNetTotal = urdBudgetTotal Then
                ' Reached when the net equals the budget, which includes both being zero, so 0%
                ' shows then.
                urdPercent = 0
            ElseIf urdNetTotal = 0 And urdBudgetTotal <> 0 Then
                ' Actual net is zero but a budget exists, so the result is -1. FormatPercent shows
                ' this as (100.00%) because negatives are put in parentheses.
                urdPercent = -1
            ElseIf urdBudgetTotal = 0 Then
                If urdNetTotal <> 0 Then
                    ' There is no budget but there is a net amount, so the result is fixed at 1
                    ' (100.00%) and no division by zero happens.
                    urdPercent = 1
                Else
                    urdPercent = 0
                End If

            Else
                ' Multiplying by 100 and then dividing by 100 leaves variance / budget. For
                ' example, a variance of 250 on a budget of 1000 gives 0.25, shown as 25.00%. The
                ' variance is the summed grand variance total, not net minus budget recomputed
                ' here.
                urdPercent = ((urdVarianceTotal * 100 / urdBudgetTotal) / 100)
            End If
            'Format the percetage
            urdVarianceText = FormatPercent(urdPercent, 2, TriState.False, TriState.True, TriState.UseDefault)

            ' Reuses the same three locals for year-to-date. This is only safe because the period
            ' percentage text has already been saved in urdVarianceText.
            urdNetTotal = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal
            urdBudgetTotal = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal
            urdVarianceTotal = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal
            'Calculate percentages
            If urdNetTotal = urdBudgetTotal Then
                ' Same zero and equality rules as the period calculation, applied to the
                ' year-to-date figures.
                urdPercent = 0
            ElseIf urdNetTotal = 0 And urdBudgetTotal <> 0 Then
                urdPercent = -1
            ElseIf urdBudgetTotal = 0 Then
                If urdNetTotal <> 0 Then
                    urdPercent = 1
                Else
                    urdPercent = 0
                End If

            Else
                ' Year-to-date ratio, variance / budget. For example, a variance of -300 on a
                ' budget of 6000 gives -0.05, shown as (5.00%).
                urdPercent = ((urdVarianceTotal * 100 / urdBudgetTotal) / 100)
            End If
            'Format the percetage
            ytdVarianceText = FormatPercent(urdPercent, 2, TriState.False, TriState.True, TriState.UseDefault)

#Region " Adjust for User Rebuild "
            ' Custom-definition row: one cell for each visible column, in the definition's order.
            financialReportsHTML.Append("<tr>")
            financialReportsHTML.Append(vbCrLf)
            ' Starts as Blank, so a blank column at the very start of the row gets the class
            ' amounttotalBlank.
            Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
            ' Every visible column adds exactly one td. The cell count therefore matches the
            ' header and detail rows built from the same column list.
            For Each c As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                'track the last column so that the blank columns, which have no type, will reflect the column type that preceeds them
                If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                    lastColumnType = c.ColumnType
                End If
                Select Case c.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The CSS class is "total" followed by the column type name, for example
                        ' totalBudgetComparisonAccounts. Stylesheets can then target the total row
                        ' for each column type.
                        financialReportsHTML.Append("<td class=""total" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        financialReportsHTML.Append(mNetIncomeLabel)
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        ' Remaining budget is net annual budget minus net year-to-date actual. For
                        ' example, an annual net of 12000 with 7000 actual so far shows 5000.
                        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal) - (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal)), mUseCondensedCurrencyFormatting))
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, mUseCondensedCurrencyFormatting))
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting))
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        ' Uses the period percentage text that was formatted before the loop.
                        financialReportsHTML.Append(urdVarianceText)
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting))
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        financialReportsHTML.Append("<td class=""amounttotal" & c.ColumnType.ToString() & """ align=""" & c.TextAlign & """>")
                        ' Uses the year-to-date percentage text that was formatted before the
                        ' loop.
                        financialReportsHTML.Append(ytdVarianceText)
                        financialReportsHTML.Append("</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.Blank
                        ' A spacer cell gets the class of the nearest earlier typed column and the
                        ' standard blank width, so it is styled like the column group it follows.
                        financialReportsHTML.Append("<td class=""amounttotal" & lastColumnType.ToString() & """ width=""" & standardBlankColWid & """ align=""" & c.TextAlign & """>&nbsp;</td>")
                        financialReportsHTML.Append(vbCrLf)
                    Case Else
                        ' Column types that have no total for this report still get an empty cell,
                        ' which keeps the row aligned with the columns above it.
                        financialReportsHTML.Append("<td>&nbsp;</td>")
                        financialReportsHTML.Append(vbCrLf)
                End Select
            Next
            financialReportsHTML.Append("</tr>")
            financialReportsHTML.Append(vbCrLf)
            ' Leaves here so the fixed layout below is not also appended to the same row.
            Exit Sub
#End Region
        End If

        ' Fixed layout, used when no user report definition is loaded. Every cell except the first
        ' uses the "grand" class and is right-aligned.
        financialReportsHTML.Append("<tr>")
        financialReportsHTML.Append(vbCrLf)

#Region " Add label "

        financialReportsHTML.Append("<td>")
        financialReportsHTML.Append(mNetIncomeLabel)
        financialReportsHTML.Append("</td>")
        financialReportsHTML.Append(vbCrLf)

#End Region

#Region " Add Month totals "
        ' Period actual net: income minus expense plus reserve income minus reserve expense.
        financialReportsHTML.Append("<td class=""grand"" align=""right"">")
        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, mUseCondensedCurrencyFormatting))
        financialReportsHTML.Append("</td>")
        financialReportsHTML.Append(vbCrLf)

        financialReportsHTML.Append("<td class=""grand"" align=""right"">")
        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting))
        financialReportsHTML.Append("</td>")
        financialReportsHTML.Append(vbCrLf)

        ' The percentage is derived from the net period actual, budget and variance. These same
        ' locals are reused later for year-to-date after the period text has been written.
        Dim percent As Decimal = 0
        Dim varianceText As String = String.Empty

        Dim tempNetTotal As Decimal = 0
        Dim tempBudgetTotal As Decimal = 0
        Dim tempVarianceTotal As Decimal = 0
        tempNetTotal = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal
        tempBudgetTotal = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal
        tempVarianceTotal = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal

        'need special handling for cases where the budget and/or Net are zero
        If tempNetTotal = tempBudgetTotal Then
            percent = 0
        ElseIf tempNetTotal = 0 And tempBudgetTotal <> 0 Then
            ' Zero actual against a nonzero budget gives -1, shown as (100.00%).
            percent = -1
        ElseIf tempBudgetTotal = 0 Then
            If tempNetTotal <> 0 Then
                ' A nonzero actual with a zero budget gives 1, shown as 100.00%, instead of
                ' dividing by zero.
                percent = 1
            Else
                percent = 0
            End If
        Else
            ' Reduces to variance / budget. For example, 250 / 1000 = 0.25, shown as 25.00%.
            percent = ((tempVarianceTotal * 100 / tempBudgetTotal) / 100)
        End If

        ' Two decimals, negatives in parentheses and digit grouping from the regional settings.
        ' With no leading digit, a value such as 0.005 shows as .50%.
        varianceText = FormatPercent(percent, 2, TriState.False, TriState.True, TriState.UseDefault)

#Region " add columns based on VarianceType "
        ' Amount and Percent each write one cell and Both writes two. Any other value of the field
        ' appends no variance cell here.
        Select Case mVarianceType
            Case VarianceTypes.Amount
                financialReportsHTML.Append("<td class=""grand"" align=""right"">")
                financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                financialReportsHTML.Append("</td>")
                financialReportsHTML.Append(vbCrLf)
            Case VarianceTypes.Percent
                financialReportsHTML.Append("<td class=""grand"" align=""right"">")
                financialReportsHTML.Append(varianceText)
                financialReportsHTML.Append("</td>")
                financialReportsHTML.Append(vbCrLf)
            Case VarianceTypes.Both
                financialReportsHTML.Append("<td class=""grand"" align=""right"">")
                financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                financialReportsHTML.Append("</td>")
                financialReportsHTML.Append(vbCrLf)

                financialReportsHTML.Append("<td class=""grand"" align=""right"">")
                financialReportsHTML.Append(varianceText)
                financialReportsHTML.Append("</td>")
                financialReportsHTML.Append(vbCrLf)
        End Select

#End Region

        ' Empty spacer cell between the period group and the year-to-date group.
        financialReportsHTML.Append("<td>&nbsp;</td>")
        financialReportsHTML.Append(vbCrLf)

#End Region

#Region " Add YTD totals "
        ' Year-to-date actual net, combined with the same signs as the period figures.
        financialReportsHTML.Append("<td class=""grand"" align=""right"">")
        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting))
        financialReportsHTML.Append("</td>")
        financialReportsHTML.Append(vbCrLf)

        financialReportsHTML.Append("<td class=""grand"" align=""right"">")
        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
        financialReportsHTML.Append("</td>")
        financialReportsHTML.Append(vbCrLf)

        ' Overwrites the period locals with the year-to-date values. The period variance cells
        ' have already been written, so nothing still depends on the old values.
        tempNetTotal = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal
        tempBudgetTotal = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal
        tempVarianceTotal = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal
        'Calculate percentages
        If tempNetTotal = tempBudgetTotal Then
            percent = 0
        ElseIf tempNetTotal = 0 And tempBudgetTotal <> 0 Then
            percent = -1
        ElseIf tempBudgetTotal = 0 Then
            If tempNetTotal <> 0 Then
                percent = 1
            Else
                percent = 0
            End If

        Else
            ' Year-to-date ratio: variance / budget.
            percent = ((tempVarianceTotal * 100 / tempBudgetTotal) / 100)
        End If

        ' The period text has already been appended, so varianceText can be replaced with the
        ' year-to-date value.
        varianceText = FormatPercent(percent, 2, TriState.False, TriState.True, TriState.UseDefault)

#Region " add columns based on VarianceType "
        ' Writes the year-to-date variance cells using the same rule as the period group, so both
        ' groups have the same number of variance cells.
        Select Case mVarianceType
            Case VarianceTypes.Amount
                financialReportsHTML.Append("<td class=""grand"" align=""right"">")
                financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                financialReportsHTML.Append("</td>")
                financialReportsHTML.Append(vbCrLf)
            Case VarianceTypes.Percent
                financialReportsHTML.Append("<td class=""grand"" align=""right"">")
                financialReportsHTML.Append(varianceText)
                financialReportsHTML.Append("</td>")
                financialReportsHTML.Append(vbCrLf)
            Case VarianceTypes.Both
                financialReportsHTML.Append("<td class=""grand"" align=""right"">")
                financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                financialReportsHTML.Append("</td>")
                financialReportsHTML.Append(vbCrLf)

                financialReportsHTML.Append("<td class=""grand"" align=""right"">")
                financialReportsHTML.Append(varianceText)
                financialReportsHTML.Append("</td>")
                financialReportsHTML.Append(vbCrLf)
        End Select

#End Region

#End Region

#Region " Add annual totals "
        ' Net annual budget is the last cell of the fixed layout.
        financialReportsHTML.Append("<td class=""grand"" align=""right"">")
        financialReportsHTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
        financialReportsHTML.Append("</td>")
        financialReportsHTML.Append(vbCrLf)
#End Region

        ' Closes the row. The caller's table must already be open, because the method writes only
        ' the tr element.
        financialReportsHTML.Append("</tr>")
        financialReportsHTML.Append(vbCrLf)
    End Sub
#End Region

#End Region

End Class
