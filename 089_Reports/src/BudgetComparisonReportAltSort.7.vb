' Builds the net-income total row of a budget comparison HTML report and appends it to a
' StringBuilder that the caller passes in. Each figure combines four primary groups in the same
' way: income minus expense, plus the second income group, minus the second expense group. This is
' done for period, year-to-date and annual amounts. When mURD is set, cells follow its visible
' columns in order and take CSS classes built from the column type. Otherwise a fixed column
' sequence is written, and mVarianceType decides whether variance is shown as an amount, a percent
' or both. Only the tr element is written here, so the enclosing table must already be open.
Imports CommonClasses.HtmlConstants
Imports CommonObjects.ModLookUpEltTp
Imports CommonObjects.ModSubElement
Imports Common_Objects.CommonObjectModule
Imports CommonClasses.Classifieds
Imports CommonClasses.NullData
Imports CommonClasses.Constants_basic
Imports System.Text

Partial Public Class BudgetComparisonReportAltSort
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Members without explicit values number from zero, so Amount is 0, Percent is 1 and Both is
    ''' 2. ActualVsBudget is set to 3, which keeps it from colliding with them. mVarianceType is
    ''' compared against these values in the fixed layout.
    ''' </summary>
    Enum VarianceTypes
        Amount
        Percent
        Both
    ' Names the 005 (Caliber) files use.
    ActualVsBudget = 3
    End Enum

    ''' <summary>
    ''' Appends exactly one tr element to HTML. Every amount in the row is derived from the grand
    ''' totals of the four PrimaryType arguments, so all of them must be non-null. No value is
    ''' returned. The only output is the text added to HTML.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As Common_Objects.PrimaryType, ByVal PrimObjExpense As Common_Objects.PrimaryType, ByVal PrimObjResIncome As Common_Objects.PrimaryType, ByVal PrimObjResExpense As Common_Objects.PrimaryType, ByRef dt As DataTable)

        ' A set mURD selects the user-defined column layout. Nothing means the hard-coded column
        ' order in the Else branch is used.
        If mURD IsNot Nothing Then

            Dim var As Decimal = 0
            Dim varPct As String = ""
            Dim varPctYtd As String = ""

            Dim ActualAmount As Decimal = 0
            Dim prevActualAmount As Decimal = 0
            Dim varAmount As Decimal = 0

            ' Combines the four groups into a single net figure. For example, an actual income of
            ' 5000, expense of 3000, second income of 200 and second expense of 100 give 5000 -
            ' 3000 + 200 - 100 = 2100. The budget and variance nets on the next two lines follow
            ' the same pattern.
            ActualAmount = (PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal
            prevActualAmount = (PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal
            varAmount = (PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal

            ' The percent is 0 whenever the actual equals the budget. If the actual
            ' is 0 and the budget is not, it is -1, shown as -100.00%. If the budget is 0 and
            ' the actual is not, it is 1, shown as 100.00%. This avoids dividing by a zero
            ' budget.
            If ActualAmount = prevActualAmount Then
                var = 0
            ElseIf ActualAmount = 0 And prevActualAmount <> 0 Then
                var = -1
            ElseIf prevActualAmount = 0 Then
                If ActualAmount <> 0 Then
                    var = 1
                Else
                    var = 0
                End If
            Else
                ' Multiplying by 100 and then dividing by 100 cancels out, so the ratio is simply
                ' variance over budget. A variance of 250 on a budget of 1000 gives 0.25. When the
                ' budget is negative, the sign flips: a variance of 100 on a budget of -500 gives
                ' -0.2.
                var = ((varAmount * 100) / prevActualAmount) / 100
            End If
            ' The arguments request two decimals, no leading zero for fractions and parentheses
            ' for negatives. So 0.25 becomes "25.00%", and -0.2 becomes "(20.00%)". The result is
            ' stored as text because var is overwritten for the year-to-date figure right after.
            varPct = FormatPercent(var, 2, TriState.False, TriState.True)

            ' ActualAmount, prevActualAmount and varAmount are reused for the year-to-date
            ' figures. This is only correct because the period percent has already been captured
            ' in varPct above.
            ActualAmount = (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal
            prevActualAmount = (PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal) + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal
            varAmount = (PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal

            If ActualAmount = prevActualAmount Then
                var = 0
            ElseIf ActualAmount = 0 And prevActualAmount <> 0 Then
                var = -1
            ElseIf prevActualAmount = 0 Then
                If ActualAmount <> 0 Then
                    var = 1
                Else
                    var = 0
                End If
            Else
                var = ((varAmount * 100) / prevActualAmount) / 100
            End If
            varPctYtd = FormatPercent(var, 2, TriState.False, TriState.True)

            HTML.Append("<tr>")

            ' Holds the type of the most recent non-blank column, so that a blank spacer cell can
            ' borrow that column's styling. If the very first visible column is blank, the spacer
            ' is styled with Blank itself.
            Dim prevColType = UserReportDefinition.ColumnTypes.Blank

            ' Cells come out in the order of URDVisibleColumns, so reordering or hiding columns in
            ' the definition changes the row without any change here.
            For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                    prevColType = col.ColumnType
                End If

                Select Case col.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The CSS class is the prefix "total" or "amounttotal" joined to the enum
                        ' name of the column type. For example, the annual budget column gets
                        ' "amounttotalBudgetComparisonAnnualBudget". Renaming an enum member
                        ' therefore changes the class the stylesheet has to match.
                        HTML.Append("<td class=""total" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(mNetIncomeLabel)
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, 2))
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        ' Remaining budget is the annual net minus the year-to-date actual net. An
                        ' annual net of 12000 with 7000 earned so far shows 5000.
                        HTML.Append(FormatCurrency(((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal) - ((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal), 2))
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency((PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, 2))
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency((PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, 2))
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency((PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, 2))
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        ' Uses the period percent that was formatted before the loop, so every
                        ' percent column shows the same text without recalculating it.
                        HTML.Append(varPct)
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, 2))
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal) + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, 2))
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, 2))
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(varPctYtd)
                        HTML.Append("</td>")

                    Case UserReportDefinition.ColumnTypes.Blank
                        ' The spacer takes the class of the previous real column and a fixed width
                        ' from standardBlankColWid. A blank that follows the YTD actual column,
                        ' for instance, gets the class "amounttotalBudgetComparisonYTDActual".
                        HTML.Append("<td class=""amounttotal" & prevColType.ToString & """ width=""" & standardBlankColWid & """ align=""" & col.TextAlign & """>&nbsp;</td>")

                    Case Else
                        ' Any column type not listed still produces one empty cell, so the number
                        ' of cells in the row stays equal to the number of visible columns. A line
                        ' break follows only this case.
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(vbCrLf)
                End Select
            Next

            HTML.Append("</tr>")

        Else

            ' The fixed layout writes, in order: the label, period actual, period budget, period
            ' variance, an empty separator, YTD actual, YTD budget, YTD variance and annual
            ' budget. Header rows built for this layout need the same order.
            HTML.Append("<tr>")

            HTML.Append("<td>")
            HTML.Append(mNetIncomeLabel)
            HTML.Append("</td>")

            ' Every amount cell in this layout uses the single class "grand" instead of the
            ' per-column classes of the user-defined layout.
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency((PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, 2))
            HTML.Append("</td>")

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency((PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, 2))
            HTML.Append("</td>")

            Dim var As Decimal = 0
            Dim varPct As String = ""

            Dim ActualAmount As Decimal = 0
            Dim prevActualAmount As Decimal = 0
            Dim varAmount As Decimal = 0

            ActualAmount = (PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal
            prevActualAmount = (PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal
            varAmount = (PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal

            ' Same percent rules as in the user-defined layout: equal actual and budget
            ' gives 0, a zero actual gives -1, and a zero budget gives 1.
            If ActualAmount = prevActualAmount Then
                var = 0
            ElseIf ActualAmount = 0 And prevActualAmount <> 0 Then
                var = -1
            ElseIf prevActualAmount = 0 Then
                If ActualAmount <> 0 Then
                    var = 1
                Else
                    var = 0
                End If
            Else
                var = ((varAmount * 100) / prevActualAmount) / 100
            End If
            varPct = FormatPercent(var, 2, TriState.False, TriState.True)

            ' Amount writes one cell, Percent writes one cell and Both writes two, so the width of
            ' the row depends on mVarianceType. A value outside these three, such as
            ' ActualVsBudget, writes no variance cell at all.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(FormatCurrency((PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, 2))
                    HTML.Append("</td>")
                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPct)
                    HTML.Append("</td>")
                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(FormatCurrency((PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, 2))
                    HTML.Append("</td>")
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPct)
                    HTML.Append("</td>")
            End Select

            ' An empty cell that separates the period columns from the year-to-date columns.
            HTML.Append("<td></td>")

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, 2))
            HTML.Append("</td>")

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal) + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, 2))
            HTML.Append("</td>")

            ' These recompute the year-to-date nets because the variables still hold the period
            ' figures from above. The percent rules that follow are the same ones used for the
            ' period.
            ActualAmount = (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal
            prevActualAmount = (PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal) + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal
            varAmount = (PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal

            If ActualAmount = prevActualAmount Then
                var = 0
            ElseIf ActualAmount = 0 And prevActualAmount <> 0 Then
                var = -1
            ElseIf prevActualAmount = 0 Then
                If ActualAmount <> 0 Then
                    var = 1
                Else
                    var = 0
                End If
            Else
                var = ((varAmount * 100) / prevActualAmount) / 100
            End If
            varPct = FormatPercent(var, 2, TriState.False, TriState.True)

            ' Mirrors the period variance choice above. This keeps the period and year-to-date
            ' blocks equally wide for any given mVarianceType.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, 2))
                    HTML.Append("</td>")
                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPct)
                    HTML.Append("</td>")
                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, 2))
                    HTML.Append("</td>")
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(varPct)
                    HTML.Append("</td>")
            End Select

            ' Annual budget is always the last cell in this layout, whatever the variance setting.
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(FormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, 2))
            HTML.Append("</td>")

            HTML.Append("</tr>")

        End If

    End Sub

End Class
