' Appends one HTML table row showing net figures for a budget comparison report, where each net
' figure is the income object's grand total minus the expense object's matching grand total. When
' a user report definition (mURD) is present, the row's cells follow its visible columns in order,
' and each column type picks the net figure it shows. Otherwise a fixed sequence of cells is
' written, and mVarianceType decides whether the period and YTD variance appear as an amount, a
' percentage or both. In both layouts the variance percentages are derived from the net totals,
' with special cases for zero actuals and zero budgets, and are then formatted with FormatPercent.
Imports System.Text
Imports CommonClasses.CurrencyHelper
Imports System.Web.UI.WebControls
Imports System.Drawing
Imports Caliber.Base.EnumHelper.ReportsEnums

Partial Public Class BudgetComparisonReportCC
    Inherits CommonClasses.ReportBase
#Region "Declarations"

#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Writes the row into HTML, which the caller owns, and labels it with NetLabel; both primary
    ''' objects must be non-null, because every cell reads their grand totals.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As StringBuilder,
                                 ByVal PrimObjIncome As Common_Objects.PrimaryType,
                                 ByVal PrimObjExpense As Common_Objects.PrimaryType,
                                 ByVal NetLabel As String,
                                 ByRef dt As DataTable)
        ' The layout depends on whether a report definition is loaded: its columns drive the
        ' cells, and without it the method falls back to the hard-coded column order below.
        If mURD IsNot Nothing Then
            Dim varPercent As Decimal = 0, varPercentStr As String = "", varTotal As Decimal = 0, varBudgetTotal As Decimal = 0, varVarianceTotal As Decimal = 0
            Dim varytdPercent As Decimal = 0, varytdPercentStr As String = ""

            ' Every net value is income minus expense, so with income actual 5000 and expense
            ' actual 3000 the net actual is 2000.
            varTotal = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal
            varBudgetTotal = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal
            varVarianceTotal = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal
            ' Checked first, so an actual equal to its budget shows 0% even when both are zero.
            If (varTotal = varBudgetTotal) Then
                varPercent = 0
            ElseIf varTotal = 0 And varBudgetTotal <> 0 Then
                ' With no net actual against a nonzero net budget, the result is forced to -100%,
                ' whatever the stored variance says.
                varPercent = -1
            ElseIf varBudgetTotal = 0 Then
                If varTotal <> 0 Then
                    ' A nonzero net actual against a zero net budget would divide by zero, so it
                    ' is shown as 100% instead.
                    varPercent = 1
                Else
                    varPercent = 0
                End If
            Else
                ' Multiplying by 100 and dividing by 100 again gives variance over budget as a
                ' fraction. For example, a variance of 250 on a budget of 1000 gives 0.25, which
                ' FormatPercent then shows as 25.00%.
                varPercent = varVarianceTotal * 100 / varBudgetTotal / 100
            End If

            ' The arguments give two decimals, no leading zero for values under one whole percent,
            ' and parentheses for negative values. So -1 becomes (100.00%) and 0.005 becomes .50%.
            varPercentStr = FormatPercent(varPercent, 2, TriState.False, TriState.True, TriState.UseDefault)

            ' The same variables are reused for the year-to-date figures. This is only safe
            ' because the period percentage has already been turned into its string.
            varTotal = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal
            varBudgetTotal = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal
            varVarianceTotal = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal
            If (varTotal = varBudgetTotal) Then
                varytdPercent = 0
            ElseIf varTotal = 0 And varBudgetTotal <> 0 Then
                varytdPercent = -1
            ElseIf varBudgetTotal = 0 Then
                If varTotal <> 0 Then
                    varytdPercent = 1
                Else
                    varytdPercent = 0
                End If
            Else
                varytdPercent = varVarianceTotal * 100 / varBudgetTotal / 100
            End If

            varytdPercentStr = FormatPercent(varytdPercent, 2, TriState.False, TriState.True, TriState.UseDefault)

            HTML.Append("<tr>")

            ' prevCol remembers the type of the last non-blank column, so a blank spacer cell
            ' takes the CSS class of the column before it. A blank column that comes first gets
            ' the class built from Blank.
            Dim prevCol As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
            ' Cells are written in the order of URDVisibleColumns, so the row lines up with
            ' whatever column order the definition holds.
            For Each c As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                If Not c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                    prevCol = c.ColumnType
                End If
                Select Case c.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The account column carries the row label instead of an amount, and it
                        ' uses the "total" class prefix rather than "amounttotal".
                        HTML.Append("<td class=""total" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & NetLabel & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & IFormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal), mUseCondensedCurrencyFormatting) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        ' Remaining budget is the net annual budget minus the net YTD actual. For
                        ' example, 12000 - 7000 gives 5000.
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & IFormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) - (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal), mUseCondensedCurrencyFormatting) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        ' The percentage cells use the strings computed above rather than
                        ' IFormatCurrency, so they follow the zero-case rules.
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & varPercentStr & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>" & varytdPercentStr & "</td>")
                    Case UserReportDefinition.ColumnTypes.Blank
                        ' The spacer keeps the standard blank width and is styled like the column
                        ' before it, through prevCol.
                        HTML.Append("<td class=""amounttotal" & prevCol.ToString() & """ width=""" & standardBlankColWid & """ align=""" & c.TextAlign & """>&nbsp;</td>")
                    Case Else
                        ' Any other column type still gets an empty cell, so the row keeps one
                        ' cell for each visible column.
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(vbCrLf)
                End Select
            Next
            HTML.Append("</tr>")
        Else
            ' The fixed layout is: label, period actual, period budget, period variance cell(s),
            ' an empty spacer, YTD actual, YTD budget, YTD variance cell(s), and annual budget.
            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")

            ' The period percentage is computed again here with the same zero-case rules as in the
            ' report-definition branch.
            Dim varPercent As Decimal = 0, varPercentStr As String = "", varTotal As Decimal = 0, varBudgetTotal As Decimal = 0, varVarianceTotal As Decimal = 0
            varTotal = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal
            varBudgetTotal = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal
            varVarianceTotal = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal
            If (varTotal = varBudgetTotal) Then
                varPercent = 0
            ElseIf varTotal = 0 And varBudgetTotal <> 0 Then
                varPercent = -1
            ElseIf varBudgetTotal = 0 Then
                If varTotal <> 0 Then
                    varPercent = 1
                Else
                    varPercent = 0
                End If
            Else
                varPercent = varVarianceTotal * 100 / varBudgetTotal / 100
            End If

            varPercentStr = FormatPercent(varPercent, 2, TriState.False, TriState.True, TriState.UseDefault)

            ' The number of cells depends on mVarianceType. Both writes two variance cells, while
            ' Amount and Percent write one each, and any other value writes none for the period.
            Select Case mVarianceType
                Case BudgetComparisonReport.VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                Case BudgetComparisonReport.VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPercentStr)
                    HTML.Append("</td>")
                Case BudgetComparisonReport.VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))

                    HTML.Append("</td>")
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPercentStr)
                    HTML.Append("</td>")
            End Select

            ' An empty cell separates the period figures from the year-to-date figures.
            HTML.Append("<td></td>")

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")


            Dim varytdPercent As Decimal = 0, varytdPercentStr As String = ""

            ' The YTD percentage follows the same rules, applied to the YTD net actual, budget and
            ' variance.
            varTotal = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal
            varBudgetTotal = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal
            varVarianceTotal = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal
            If (varTotal = varBudgetTotal) Then
                varytdPercent = 0
            ElseIf varTotal = 0 And varBudgetTotal <> 0 Then
                varytdPercent = -1
            ElseIf varBudgetTotal = 0 Then
                If varTotal <> 0 Then
                    varytdPercent = 1
                Else
                    varytdPercent = 0
                End If
            Else
                varytdPercent = varVarianceTotal * 100 / varBudgetTotal / 100
            End If

            varytdPercentStr = FormatPercent(varytdPercent, 2, TriState.False, TriState.True, TriState.UseDefault)
            ' The YTD variance cells follow the same mVarianceType choice as the period section,
            ' so both halves of the row have matching widths.
            Select Case mVarianceType
                Case BudgetComparisonReport.VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                Case BudgetComparisonReport.VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varytdPercentStr)
                    HTML.Append("</td>")
                Case BudgetComparisonReport.VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varytdPercentStr)
                    HTML.Append("</td>")
            End Select

            HTML.Append("<td class=""grand"" align=""right"">")
            ' In this layout the annual budget is the last cell, and unlike the report-definition
            ' branch it has no remaining-budget cell after it.
            HTML.Append(IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")

            HTML.Append("</tr>")
        End If
    End Sub


#End Region
End Class
