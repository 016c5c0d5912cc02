' Builds the net income total row of the budget comparison report as HTML and appends it to the
' caller's StringBuilder. Each figure nets four primary-type totals as income minus expense, plus
' the second income total, minus the second expense total, for period, year-to-date and annual
' values. When mURD is set, the cells follow its visible columns. Otherwise a fixed column order
' is used, and its variance cells depend on mVarianceType. Variance percentages for period and YTD
' figures use the same branch rules and are worked out before the cells that show them are
' written.
Imports Reports.Budgets.Reports.CC
Imports System.Text
Imports Reports.Budgets
Imports Reports.AccountCodeStructure
Imports Reports.GeneralLedger

Partial Public Class BudgetComparisonReportCC
    Inherits CommonClasses.ReportBase

#Region "HTML Helper Functions"
    ''' <summary>
    ''' Reads the Grand totals of the four primary-type objects and the fields mURD, mCurCCName,
    ''' mNetIncomeLabel, mUseCondensedCurrencyFormatting, mVarianceType and standardBlankColWid, and
    ''' appends exactly one table row in either branch. All four objects must be non-null, because
    ''' every branch reads their totals before or while writing cells.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As Common_Objects.PrimaryType,
                                  ByVal PrimObjExpense As Common_Objects.PrimaryType,
                                  ByVal PrimObjResIncome As Common_Objects.PrimaryType,
                                  ByVal PrimObjResExpense As Common_Objects.PrimaryType,
                                  ByRef dt As DataTable)

        ' With a user report definition, the cells follow its visible columns in order; without
        ' one, the fixed layout in the Else branch is written instead.
        If mURD IsNot Nothing Then

            Dim percent As Decimal = 0
            Dim varPercent1 As String = ""
            Dim varPercent2 As String = ""
            Dim netIncome As Decimal = 0
            Dim netBudget As Decimal = 0
            Dim netVariance As Decimal = 0

            ' Net figures combine the four objects the same way throughout this method: income
            ' minus expense, plus the second income total, minus the second expense total. For
            ' example, income 1000, expense 700, second income 50 and second expense 20 give 330.
            netIncome = (PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal
            netBudget = (PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal
            netVariance = (PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal

            ' The branch order matters. When actual and budget are both zero this first test
            ' already gives 0%, so the later zero-budget branch only handles a nonzero actual.
            ' When actual equals budget the result is 0%. For example, actual 500 and budget
            ' 500 give 0%.
            If netIncome = netBudget Then
                percent = 0
            ElseIf (netIncome = 0 And netBudget <> 0) Then
                ' An actual of zero against a nonzero budget is forced to -1, which is shown as a
                ' full negative hundred percent.
                percent = -1
            ElseIf (netBudget = 0) Then
                If (netIncome <> 0) Then
                    ' A nonzero actual against a zero budget is shown as 100 percent, because
                    ' dividing by a zero Decimal budget would throw.
                    percent = 1
                Else
                    percent = 0
                End If
            Else
                ' This equals netVariance divided by netBudget as a fraction, which FormatPercent
                ' multiplies by 100. The variance comes from the stored variance totals rather
                ' than actual minus budget, so the equality tests and the ratio draw on different
                ' sources. For example, variance 50 on budget 200 gives 0.25, shown as 25.00%.
                percent = netVariance * 100 / netBudget / 100
            End If

            ' The arguments mean two decimals, no leading zero below one percent, negatives in
            ' parentheses and grouped digits. So -1 becomes (100.00%) and 0.005 becomes .50%.
            varPercent1 = FormatPercent(percent, 2, TriState.False, TriState.True)

            ' The same locals are reused for the YTD figures; the period text is already held in
            ' varPercent1, so overwriting them here does not change it.
            netIncome = (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal
            netBudget = (PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal) + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal
            netVariance = (PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal

            ' The same branch rules as for the period percentage, applied to the YTD net figures.
            If netIncome = netBudget Then
                percent = 0
            ElseIf (netIncome = 0 And netBudget <> 0) Then
                percent = -1
            ElseIf (netBudget = 0) Then
                If (netIncome <> 0) Then
                    percent = 1
                Else
                    percent = 0
                End If
            Else
                percent = netVariance * 100 / netBudget / 100
            End If

            varPercent2 = FormatPercent(percent, 2, TriState.False, TriState.True)

            HTML.Append("<tr>")

            ' Tracks the most recent non-blank column type so a blank spacer cell takes the CSS
            ' class of the column before it; a blank first column falls back to the Blank type
            ' itself.
            Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank

            ' Only visible columns produce cells, one per column, in the order the definition
            ' lists them.
            For Each rc As UserReportDefinition.URDCol In mURD.URDVisibleColumns

                ' Blank columns are skipped here so a run of several spacers all inherit the class
                ' of the last real column.
                If rc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                    lastColumnType = rc.ColumnType
                End If

                Select Case rc.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The class name is built from the enum name, for example
                        ' totalBudgetComparisonAccounts, so styles key on column type. The label
                        ' cell puts the name held in mCurCCName, then a space, before the net
                        ' income label.
                        HTML.Append("<td class=""total" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        HTML.Append(mCurCCName)
                        HTML.Append(" ")
                        HTML.Append(mNetIncomeLabel)
                        HTML.Append("</td>")

                        'Create the makeup for the total annual budget column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        ' Net annual budget, combined with the same four-way formula as the other
                        ' amounts.
                        HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")

                        'Create the makeup for the remaining budget column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        ' Remaining budget is the net annual budget minus the net YTD actual. For
                        ' example, annual 1000 and YTD actual 400 leave 600, and overspending
                        ' gives a negative amount.
                        HTML.Append(CurrencyHelper.IFormatCurrency(((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal) - ((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")

                        'Create the makeup for the period actual column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")

                        'Create the makeup for the period budget column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        ' The period budget here is the same netBudget value that the period
                        ' percentage above was based on.
                        HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")

                        'Create the makeup for the period variance column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        ' The period variance amount is summed from the stored variance totals,
                        ' the same value used as the numerator of varPercent1.
                        HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")

                        'Create the makeup for the period Var% column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        ' Uses the period percentage computed before the loop, so every period
                        ' Var% column shows the same text.
                        HTML.Append(varPercent1)
                        HTML.Append("</td>")

                        'Create the makeup for the YTD actual column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")

                        'Create the makeup for the YTD budget column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal) + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")

                        'Create the makeup for the YTD variance column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")

                        'Create the makeup for the YTD Var% column
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & rc.ColumnType.ToString() & """ align=""" & rc.TextAlign & """>")

                        ' Uses the YTD percentage from the second branch block above the loop.
                        HTML.Append(varPercent2)
                        HTML.Append("</td>")
                        'Create the makeup for the blank column
                    Case UserReportDefinition.ColumnTypes.Blank
                        ' Spacer cell: its class uses lastColumnType rather than Blank, and its
                        ' width comes from standardBlankColWid.
                        HTML.Append("<td class=""amounttotal" & lastColumnType.ToString() & """ width=""" & standardBlankColWid & """ align=""" & rc.TextAlign & """>&nbsp;</td>")
                    Case Else
                        ' Any other column type gets an empty cell followed by a line break in the
                        ' markup, so the row still has one cell per visible column.
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(ControlChars.NewLine)
                End Select
            Next rc

            HTML.Append("</tr>")
        Else
            ' Fixed layout: label, period actual, period budget, period variance cells, an empty
            ' spacer, YTD actual, YTD budget, YTD variance cells and annual budget. Unlike the
            ' other branch, the label here has no name prefix.
            HTML.Append("<tr>")

            HTML.Append("<td>")
            HTML.Append(mNetIncomeLabel)
            HTML.Append("</td>")

            ' Both amount cells are written before the percentage is worked out, because they need
            ' only the raw net sums.
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")

            Dim percent As Decimal = 0
            Dim varPercent As String = ""
            Dim netIncome As Decimal = 0
            Dim netBudget As Decimal = 0
            Dim netVariance As Decimal = 0

            ' Recomputed here because the locals of the other branch are scoped to that branch;
            ' the percent rules match the ones above.
            netIncome = (PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal
            netBudget = (PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal
            netVariance = (PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal


            If netIncome = netBudget Then
                percent = 0
            ElseIf (netIncome = 0 And netBudget <> 0) Then
                percent = -1
            ElseIf (netBudget = 0) Then
                If (netIncome <> 0) Then
                    percent = 1
                Else
                    percent = 0
                End If
            Else
                percent = netVariance * 100 / netBudget / 100
            End If

            ' Formatted with the same options as varPercent1, so the two layouts show identical
            ' percentage text for the same totals.
            varPercent = FormatPercent(percent, 2, TriState.False, TriState.True)

            ' Amount and Percent each write one variance cell and Both writes two, so the row
            ' width depends on mVarianceType. Any other value writes none, and the later cells
            ' shift left.
            Select Case mVarianceType
                Case BudgetComparisonReport.VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                Case BudgetComparisonReport.VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPercent)
                    HTML.Append("</td>")
                ' With Both, the amount cell comes before the percentage cell.
                Case BudgetComparisonReport.VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPercent)
                    HTML.Append("</td>")
            End Select

            ' Empty cell separating the period group from the YTD group.
            HTML.Append("<td></td>")
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal) + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")

            ' varPercent is overwritten with the YTD value only after the period cells have been
            ' appended, so the period text is already in the builder.
            netIncome = (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal
            netBudget = (PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal) + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal
            netVariance = (PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal


            If netIncome = netBudget Then
                percent = 0
            ElseIf (netIncome = 0 And netBudget <> 0) Then
                percent = -1
            ElseIf (netBudget = 0) Then
                If (netIncome <> 0) Then
                    percent = 1
                Else
                    percent = 0
                End If
            Else
                percent = netVariance * 100 / netBudget / 100
            End If

            varPercent = FormatPercent(percent, 2, TriState.False, TriState.True)

            ' Mirrors the period variance selection, using the YTD totals and the YTD percentage.
            Select Case mVarianceType
                Case BudgetComparisonReport.VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                Case BudgetComparisonReport.VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPercent)
                    HTML.Append("</td>")
                Case BudgetComparisonReport.VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPercent)
                    HTML.Append("</td>")
            End Select
            ' The annual budget closes the row; this layout has no remaining budget cell.
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")

            HTML.Append("</tr>")
        End If

    End Sub

#End Region

End Class
