' Builds one HTML table row holding a net line (income less expense) for a budget comparison
' report, and appends it to the caller's StringBuilder. Each figure is the expense object's grand
' total subtracted from the income object's matching grand total. When a user report definition
' (mURD) exists, the cells follow its visible columns in order and are styled by column type.
' Otherwise a fixed legacy layout is written, and mVarianceType picks which variance cells appear.
' Period and YTD percent cells come from the same zero-guarded ratio calculation.
Imports CommonClasses
Imports CommonObjects
Imports StaticObjects
Imports Common_Objects
Imports System.Text

Partial Public Class BudgetComparisonReport
    Inherits CommonClasses.ReportBase


#Region "added 11/04/2013  build a YTD Budget Comparison Report (works for other periods as well)"

    ''' <summary>
    ''' Both PrimaryType arguments are dereferenced directly in every branch, so each must be
    ''' non-null. HTML is only appended to, so the row lands after whatever the caller has already
    ''' built.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As PrimaryType, ByVal PrimObjExpense As PrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)

        'add my net total line
        'The formats should be the same as the other
        'total lines, but this line could have a different value
        'replace the word "BLANK" with the regular column name...

        If mURD IsNot Nothing Then
            ' Decimal initialised to Nothing starts at 0, so every branch below assigns
            ' TotalPercent before it is formatted.
            Dim TotalPercent As Decimal = Nothing
            Dim sTotalPercent As String = ""
            Dim VarianceBudget As Decimal = Nothing
            Dim VarianceActual As Decimal = Nothing
            Dim VarianceAmount As Decimal = Nothing
            ' Net figures are income minus expense. For example, income actual 5000 and expense
            ' actual 3000 give a net actual of 2000.
            VarianceActual = (PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal)
            VarianceBudget = (PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal)
            VarianceAmount = (PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal)
            'Handle zeros manually to avoid errors
            If VarianceActual = VarianceBudget Then
                ' An actual equal to its budget shows 0%. A zero actual with a zero budget also
                ' lands here.
                TotalPercent = 0
            ElseIf VarianceActual = 0 And VarianceBudget <> 0 Then
                ' A zero net actual against a nonzero net budget is forced to -1, which displays
                ' as a full -100% shortfall.
                TotalPercent = -1
            ElseIf VarianceBudget = 0 Then
                If VarianceActual <> 0 Then
                    ' A zero net budget cannot be divided by, so any nonzero actual reports a flat
                    ' 1, which displays as 100%.
                    TotalPercent = 1
                Else
                    TotalPercent = 0
                End If
            Else
                ' Multiplying by 100 and then dividing by 100 cancels out, leaving variance
                ' divided by budget as a fraction. For example, variance 500 over budget 2000
                ' gives 0.25, which displays as 25.00%.
                TotalPercent = ((VarianceAmount * 100) / VarianceBudget) / 100
            End If

            ' FormatPercent scales the fraction by 100 and shows two decimals. TriState.False
            ' drops the leading zero, so 0.005 shows as ".50%". TriState.True puts negatives in
            ' parentheses, so -1 shows as "(100.00%)".
            sTotalPercent = FormatPercent(TotalPercent, 2, TriState.False, TriState.True)


            'The YTD versions
            VarianceActual = (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal)
            ' The same working variables are reused for the YTD figures. This is only possible
            ' because the period percent has already been captured in sTotalPercent.
            VarianceBudget = (PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal)
            VarianceAmount = (PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal)
            ' Same zero-guard rules as the period percent, applied to the YTD net actual, budget
            ' and variance.
            Dim TotalYTDPercent As Decimal = Nothing
            Dim sTotalYTDPercent As String = ""
            'Handle zeros manually to avoid errors
            If VarianceActual = VarianceBudget Then
                TotalYTDPercent = 0
            ElseIf VarianceActual = 0 And VarianceBudget <> 0 Then
                TotalYTDPercent = -1
            ElseIf VarianceBudget = 0 Then
                If VarianceActual <> 0 Then
                    TotalYTDPercent = 1
                Else
                    TotalYTDPercent = 0
                End If
            Else
                TotalYTDPercent = ((VarianceAmount * 100) / VarianceBudget) / 100
            End If

            ' The period and YTD percent strings are both ready before any cell is written, so the
            ' column loop can emit them in whatever order the columns come.
            sTotalYTDPercent = FormatPercent(TotalYTDPercent, 2, TriState.False, TriState.True)
            'change to allow html to be added for total line
            HTML.Append("<tr>")
            HTML.Append(vbNewLine)
            ' Tracks the most recent non-blank column type, so a blank spacer takes its CSS class
            ' from the column to its left. A spacer that comes first uses the Blank type's name.
            Dim lastType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
            ' Cells are emitted in the order of URDVisibleColumns, and each visible column
            ' produces exactly one cell, so the row lines up with the report's other rows.
            For Each c As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                    lastType = c.ColumnType
                End If
                Select Case c.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The accounts column carries the net label instead of an amount. Its CSS
                        ' class is "total" plus the column type name, where amount cells use
                        ' "amounttotal".
                        HTML.Append("<td class=""total" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        HTML.Append(NetLabel)
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        ' The net annual budget is the full-year income budget less the full-year
                        ' expense budget.
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        ' The remaining budget is the net annual budget less the net YTD actual.
                        ' For example, a net annual budget of 12000 and a net YTD actual of 7000
                        ' leave 5000.
                        HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) - (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        ' Net period actual, the same value used as VarianceActual in the period
                        ' percent above.
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        ' The net variance is the difference of the two grand variance totals, not
                        ' the net actual minus the net budget computed here.
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        ' Writes the period percent string prepared before the loop.
                        HTML.Append(sTotalPercent)
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & c.ColumnType.ToString & """ align=""" & c.TextAlign & """>")
                        ' Writes the YTD percent string prepared before the loop.
                        HTML.Append(sTotalYTDPercent)
                        HTML.Append("</td>")
                        HTML.Append(vbNewLine)

                    Case UserReportDefinition.ColumnTypes.Blank
                        ' Spacer cells get a fixed width from standardBlankColWid and borrow the
                        ' preceding column's class so their styling matches it.
                        HTML.Append("<td class=""amounttotal" & lastType.ToString & """ width=""" & standardBlankColWid & """ align=""" & c.TextAlign & """>&nbsp;</td>")
                        HTML.Append(vbNewLine)
                    Case Else
                        ' Column types without a net value still get an empty cell, which keeps
                        ' the column count in step with the header.
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(vbNewLine)
                End Select

            Next
            HTML.Append("</tr>")
            HTML.Append(vbNewLine)

            'Legacy report definition format
        Else
            ' Legacy layout has a fixed cell order: label, period actual, period budget, period
            ' variance cells, a spacer, YTD actual, YTD budget, YTD variance cells, and annual
            ' budget.
            HTML.Append("<tr>")
            HTML.Append(vbNewLine)
            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")
            HTML.Append(vbNewLine)
            ' Legacy cells all use the "grand" class and are right-aligned, rather than taking
            ' their class and alignment from column definitions.
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbNewLine)
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbNewLine)
            ' Same percent calculation and zero rules as the definition-driven branch, repeated
            ' here for the period figures.
            Dim TotalPercent As Decimal = Nothing
            Dim sTotalPercent As String = ""
            Dim VarianceBudget As Decimal = Nothing
            Dim VarianceActual As Decimal = Nothing
            Dim VarianceAmount As Decimal = Nothing
            VarianceActual = (PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal)
            VarianceBudget = (PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal)
            VarianceAmount = (PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal)
            'Handle zeros manually to avoid errors
            If VarianceActual = VarianceBudget Then
                TotalPercent = 0
            ElseIf VarianceActual = 0 And VarianceBudget <> 0 Then
                TotalPercent = -1
            ElseIf VarianceBudget = 0 Then
                If VarianceActual <> 0 Then
                    TotalPercent = 1
                Else
                    TotalPercent = 0
                End If
            Else
                TotalPercent = ((VarianceAmount * 100) / VarianceBudget) / 100
            End If

            sTotalPercent = FormatPercent(TotalPercent, 2, TriState.False, TriState.True)
            ' Amount writes one variance cell, Percent writes one, and Both writes two (amount,
            ' then percent). Any other value writes no variance cell.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbNewLine)
                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(sTotalPercent)
                    HTML.Append("</td>")
                    HTML.Append(vbNewLine)
                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbNewLine)
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(sTotalPercent)
                    HTML.Append("</td>")
                    HTML.Append(vbNewLine)
            End Select
            ' This empty cell separates the period group from the YTD group.
            HTML.Append("<td>&nbsp;</td>")
            HTML.Append(vbNewLine)
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbNewLine)
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbNewLine)

            'The YTD versions
            VarianceActual = (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal)
            ' TotalPercent and sTotalPercent are overwritten with the YTD values here. The period
            ' percent cell has already been appended, so it is not affected.
            VarianceBudget = (PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal)
            VarianceAmount = (PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal)

            'Handle zeros manually to avoid errors
            If VarianceActual = VarianceBudget Then
                TotalPercent = 0
            ElseIf VarianceActual = 0 And VarianceBudget <> 0 Then
                TotalPercent = -1
            ElseIf VarianceBudget = 0 Then
                If VarianceActual <> 0 Then
                    TotalPercent = 1
                Else
                    TotalPercent = 0
                End If
            Else
                TotalPercent = ((VarianceAmount * 100) / VarianceBudget) / 100
            End If

            sTotalPercent = FormatPercent(TotalPercent, 2, TriState.False, TriState.True)
            ' Same variance cell choice as the period group, so both groups have the same number
            ' of cells for a given mVarianceType.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbNewLine)
                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(sTotalPercent)
                    HTML.Append("</td>")
                    HTML.Append(vbNewLine)
                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbNewLine)
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(sTotalPercent)
                    HTML.Append("</td>")
                    HTML.Append(vbNewLine)
            End Select


            ' The legacy row ends with the net annual budget. This layout has no remaining-budget
            ' cell.
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbNewLine)
            HTML.Append("</tr>")
            HTML.Append(vbNewLine)

        End If

    End Sub
#End Region

End Class
