Imports CommonObjects.DBObjects
Imports System.ComponentModel
Imports Budgeting.frmBudgeting.SelectionChanges
Imports SharedObjects
Imports CommonObjects.DataFunctions
Imports ControlsLib
Imports AlmeVo

Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Class Variables "

#End Region

    ''' <summary>
    ''' Incremental recompute. ChangedCol 0-11 is a month, 12 keeps the month nets as they are, 13
    ''' rebuilds all twelve. Below 13, mNetTotalRow must already hold the result of an earlier full
    ''' pass.
    ''' </summary>
    Private Sub ComputeIncomeExpenseTotals(ChangedCol As Integer)

        Try
            If dgBudget.DataSource Is Nothing Then Exit Sub
            ' -1 means no cost center is selected, so rows of every cost center count.
            Dim CCID As Integer = -1
            If cmbCostCenters.SelectedItem IsNot Nothing Then CCID = CType(cmbCostCenters.SelectedItem, ComboObj).ID


            gvBudget.BeginDataUpdate()
            iTot = New Decimal
            eTot = New Decimal

            '-------------------------------------computation algorithm--------------------------------------------------
            '     //step 1: get totals column and row totals by copying values from previous net total row
            '     //step 2: subtract totals of amounts of changed column, row from column total and row total
            '     //step 3: add values in amount table for changed row or column to column total or row total
            '------------------------------------------------------------------------------------------------------------
            Dim mNTotals(11) As Decimal

            ' The array starts at zero, so this copies the previous nets. For 13 they stay zero
            ' and the loop below rebuilds every month.
            If ChangedCol < 13 Then
                For i = 0 To 11
                    mNTotals(i) += xNullFunctions.decNull(mNetTotalRow("Month" & i))
                Next
            End If

            ' Only the changed month is zeroed and summed again; the other months keep the copied
            ' values.
            If ChangedCol < 12 Then
                mNTotals(ChangedCol) = 0
            End If

            'Recalculate all totals
            With mDT
                For Each dr As DataRow In .Rows
                    ' Only account rows (ID > 0) count. Category subtotal rows (-2) and the net
                    ' row, whose empty AccountID reads as 0, are skipped so nothing is counted
                    ' twice.
                    If xNullFunctions.iNull(dr("AccountID"), 0) > 0 Then

                        Dim bIncludeRow As Boolean = True
                        If CCID > -1 Then
                            If xNullFunctions.iNull(dr("CostCenterID"), 0) <> CCID Then
                                bIncludeRow = False
                            End If
                        End If

                        If bIncludeRow Then
                            ' Annual totals are always rebuilt from each row's Budget Total,
                            ' whatever column changed. Account types other than Income and Expense
                            ' add to neither.
                            Select Case CType(xNullFunctions.iNull(dr("AccountType")), AccountRow.AccountTypes)
                                Case AccountRow.AccountTypes.Income
                                    iTot += xNullFunctions.decNull(dr("Budget Total"))
                                Case AccountRow.AccountTypes.Expense
                                    eTot += xNullFunctions.decNull(dr("Budget Total"))
                            End Select
                            If ChangedCol = 13 Then 'Total Column
                                ' E.g. income rows of 500 and 300 and an expense row of 200 in a
                                ' month give a net of 600.
                                For j As Integer = 0 To 11  'loop through total column 
                                    If xNullFunctions.iNull(dr("AccountType")) = AccountRow.AccountTypes.Income Then
                                        mNTotals(j) += xNullFunctions.decNull(dr("Month" & j.ToString))
                                    ElseIf xNullFunctions.iNull(dr("AccountType")) = AccountRow.AccountTypes.Expense Then
                                        mNTotals(j) -= xNullFunctions.decNull(dr("Month" & j.ToString))
                                    End If
                                Next
                            ElseIf ChangedCol <> 12 Then 'Value Columns
                                If xNullFunctions.iNull(dr("AccountType")) = AccountRow.AccountTypes.Income Then
                                    mNTotals(ChangedCol) += xNullFunctions.decNull(dr("Month" & ChangedCol))

                                ElseIf xNullFunctions.iNull(dr("AccountType")) = AccountRow.AccountTypes.Expense Then
                                    mNTotals(ChangedCol) -= xNullFunctions.decNull(dr("Month" & ChangedCol))

                                End If
                            End If
                        End If

                    End If

                Next

                'Added code to handle when the "Show Headers" is toggled "ON"
                If bmiShowCategoryHeaders.Down Then
                    'Loop through Category ComboObj list

                    For Each ao As ComboObj In mARCategories

                        'CategoryID is stored in the ID property of the ComboObj
                        'Find the Category Row in the DataTable
                        For Each CatDR As DataRow In .Select("AccountID = -2 AND CategoryID = " & xNullFunctions.iNull(ao.ID, 1))
                            'now loop through all accounts in this category and add all values into this categories totaling row
                            Dim tDR As DataRow = CatDR

                            Dim i As Integer = 0

                            With tDR
                                ' Subtotal rows are reset first, or each pass would add onto the
                                ' last result.
                                .Item("Budget Total") = 0.0
                                For i = 0 To 11
                                    .Item("Month" & i) = 0.0F
                                Next

                            End With

                            ' This filter includes the cost-center term only when a cost center is
                            ' selected, matching the account loop.
                            For Each AccDR As DataRow In .Select("AccountID > 0 AND CategoryID = " & xNullFunctions.iNull(ao.ID, 1) & If(CCID > -1, " AND CostCenterID = " & xNullFunctions.iNull(CCID, 1), ""))
                                tDR.Item("Budget Total") += xNullFunctions.decNull(AccDR.Item("Budget Total"))
                                For i = 0 To 11
                                    tDR.Item("Month" & i) += xNullFunctions.decNull(AccDR.Item("Month" & i))
                                Next
                            Next
                        Next
                    Next
                End If
            End With


            'Update NetTotal Row data

            Dim tNetTotal As Decimal = 0.0

            ' The net row's Budget Total is the sum of the twelve month nets.
            For ij = 0 To 11 'set net total values
                mNetTotalRow("Month" & ij.ToString) = xNullFunctions.decNull(mNTotals(ij))
                tNetTotal += xNullFunctions.decNull(mNTotals(ij))
            Next

            mNetTotalRow("Budget Total") = tNetTotal


            lblIncome.Text = FormatCurrency(iTot)
            lblExpense.Text = FormatCurrency(eTot)
            lblDiff.Text = FormatCurrency(iTot - eTot)

            ' gvTotals is refreshed before the batch update on gvBudget ends.
            gvTotals.RefreshData()

            gvBudget.EndDataUpdate()

        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Full recompute. It also rewrites each included account row's Budget Total as the sum of its
    ''' months. ChangedCol and ChangedRowIndex are not read in this body.
    ''' </summary>
    Private Sub ComputeAllTotalsBasedOnChange(ChangedCol As Integer, ChangedRowIndex As Integer)

        Try

            '-------------------------------------computation algorithm--------------------------------------------------
            '     //step 1: get totals column and row totals by copying values from previous net total row
            '     //step 2: subtract totals of amounts of changed column, row from column total and row total
            '     //step 3: add values in amount table for changed row or column to column total or row total
            '------------------------------------------------------------------------------------------------------------

            If dgBudget.DataSource Is Nothing Then Exit Sub
            gvBudget.BeginDataUpdate()
            iTot = New Decimal
            eTot = New Decimal

            Dim mNTotals(11) As Decimal
            With mDT

                'Recalculate all totals
                Dim CCID As Integer = -1
                ' With nothing selected CCID stays -1, so rows of every cost center count.
                If cmbCostCenters.SelectedItem IsNot Nothing Then CCID = CType(cmbCostCenters.SelectedItem, ComboObj).ID

                For Each dr As DataRow In .Rows
                    If xNullFunctions.iNull(dr("AccountID"), 0) > 0 Then

                        Dim bIncludeRow As Boolean = True
                        If CCID > -1 Then
                            If xNullFunctions.iNull(dr("CostCenterID"), 0) <> CCID Then
                                bIncludeRow = False
                            End If
                        End If

                        If bIncludeRow Then
                            ' Reset before summing the months, so Budget Total equals Month0
                            ' through Month11.
                            dr.Item("Budget Total") = 0.0F
                            For i = 0 To 11
                                dr.Item("Budget Total") += xNullFunctions.decNull(dr("Month" & i))

                                If xNullFunctions.iNull(dr("AccountType")) = AccountRow.AccountTypes.Income Then
                                    mNTotals(i) += xNullFunctions.decNull(dr("Month" & i))
                                ElseIf xNullFunctions.iNull(dr("AccountType")) = AccountRow.AccountTypes.Expense Then
                                    mNTotals(i) -= xNullFunctions.decNull(dr("Month" & i))

                                End If

                            Next
                            If xNullFunctions.iNull(dr("AccountType")) = AccountRow.AccountTypes.Income Then
                                iTot += xNullFunctions.decNull(dr("Budget Total"))
                            ElseIf xNullFunctions.iNull(dr("AccountType")) = AccountRow.AccountTypes.Expense Then
                                eTot += xNullFunctions.decNull(dr("Budget Total"))
                            End If


                        End If

                    End If

                Next

                'Added code to handle when the "Show Headers" is toggled "ON"
                If bmiShowCategoryHeaders.Down Then
                    'Loop through Category ComboObj list

                    For Each ao As ComboObj In mARCategories

                        'CategoryID is stored in the ID property of the ComboObj
                        'Find the Category Row in the DataTable
                        For Each CatDR As DataRow In .Select("AccountID = -2 AND CategoryID = " & xNullFunctions.iNull(ao.ID, 1))
                            'now loop through all accounts in this category and add all values into this categories totaling row
                            Dim tDR As DataRow = CatDR

                            Dim i As Integer = 0

                            With tDR
                                .Item("Budget Total") = 0.0
                                For i = 0 To 11
                                    .Item("Month" & i) = 0.0F
                                Next

                            End With

                            Dim SelStr As String = ""
                            ' The cost-center term is added only for CCID > 0.
                            If CCID > 0 Then
                                SelStr = " AND CostCenterID = " & xNullFunctions.iNull(CCID, 1)
                            End If

                            For Each AccDR As DataRow In .Select("AccountID > 0 AND CategoryID = " & xNullFunctions.iNull(ao.ID, 1) & SelStr)
                                tDR.Item("Budget Total") += xNullFunctions.decNull(AccDR.Item("Budget Total"))
                                For i = 0 To 11
                                    tDR.Item("Month" & i) += xNullFunctions.decNull(AccDR.Item("Month" & i))
                                Next
                            Next
                        Next
                    Next
                End If
            End With


            'Update NetTotal Row data
            If mNetTotalRow Is Nothing Then
                ' Created on the first run. Its AccountID is empty, so later passes skip it as an
                ' account row.
                mNetTotalRow = mDT.NewRow
                mDT.Rows.Add(mNetTotalRow)

            End If

            ' Label shown in the account column of the net row.
            mNetTotalRow.Item("GLAccount") = "    NET TOTAL:  "

            Dim tNetTotal As Decimal = 0.0

            For ij = 0 To 11 'set net total values
                mNetTotalRow("Month" & ij.ToString) = xNullFunctions.decNull(mNTotals(ij))
                tNetTotal += xNullFunctions.decNull(mNTotals(ij))
            Next

            mNetTotalRow("Budget Total") = tNetTotal


            lblIncome.Text = FormatCurrency(iTot)
            lblExpense.Text = FormatCurrency(eTot)
            lblDiff.Text = FormatCurrency(iTot - eTot)

            gvBudget.EndDataUpdate()

            ' Cleared only after a full pass completes.
            bIsLoading = False


        Catch ex As Exception

        End Try


    End Sub

End Class
