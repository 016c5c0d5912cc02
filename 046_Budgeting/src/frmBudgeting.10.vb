' Handles the budget editor's grid edits, header fields, lock and approval boxes, and the ribbon
' commands to open, delete, and copy a budget. Each handler keeps the same dirty-tracking rule:
' the first change moves mState from None to Changed and enables both bbiSave and btnSave, while a
' copied budget is marked New instead. The form-level curBudget object holds the header values,
' and the grid's DataTable (mDT) holds the monthly lines. Flags such as bIsLoading and
' mbLoadingBudget are shared across the handlers and must be set around programmatic updates.
Imports ControlsLib
Imports Common_Objects
Imports Common_Objects.Globals
Imports DevExpress.XtraGrid.Views.Base
Imports SharedObjects.Globals
Imports AlmeVo
Imports AlmeVo.Globals
Imports AlmeVo.xnullFunctions
Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.XtraBars
Imports ToolTips
Imports LoggingService

Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub gvBudget_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles gvBudget.CellValueChanged
        ' Every handler here follows the same pattern: it logs entry under "GL.Budgeting", times
        ' its body with a Stopwatch, logs and rethrows any exception, and logs the elapsed
        ' milliseconds in the Finally block, even when the body exits early with Exit Sub.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            Dim iNotes As Integer = mDT.Columns.IndexOf("Notes")

            ' The grid column's AbsoluteIndex is compared with this DataTable index below, so the
            ' grid must keep its columns in the same order as mDT for the Budget Total test to
            ' fire.
            Dim iBudgetCol As Integer = mDT.Columns.IndexOf("Budget Total")
            Dim curRow As DataRow = gvBudget.GetDataRow(e.RowHandle)
            '***************************************************************************************************************************************************
            '************************************************************************************************
            '                    This is the fix put in as a band-aid to get this working
            '************************************************************************************************
            If Date.Today < #1/20/2017# Then
                ' Under the calendar condition above, an edited column whose field name contains
                ' "month" in any letter case is rounded to zero decimal places before the totals
                ' are recomputed.
                If e.Column.FieldName.ToLower.Contains("month") Then
                    curRow(e.Column.FieldName) = System.Math.Round(decNull(curRow(e.Column.FieldName)), 0)
                End If
            End If
            ' Editing Budget Total spreads the yearly amount across Month0 to Month11. Editing any
            ' other cell only recomputes that row's total.
            If e.Column.AbsoluteIndex = iBudgetCol Then
                Dim dBudget As Decimal = decNull(e.Value)
                If dBudget <> 0 Then
                    ' dAdjustment adds up the first eleven rounded months so the last month can
                    ' absorb the rounding remainder and the twelve values sum exactly to the
                    ' budget. For example, 100 gives 8.33 for Month0 to Month10, which adds up to
                    ' 91.63, and Month11 gets 100 - 91.63 = 8.37.
                    Dim dAdjustment As Decimal = 0
                    For x As Integer = 0 To 11
                        ' Math.Round uses banker's rounding by default, so a value that falls
                        ' exactly on a midpoint rounds to the even cent. The remainder logic on
                        ' Month11 still keeps the sum exact.
                        Dim dMonth As Decimal = Math.Round(dBudget / 12, 2)
                        If x < 11 Then
                            curRow(String.Concat("Month", x.ToString)) = dMonth
                            dAdjustment = dAdjustment + Math.Round(dMonth, 2)
                        Else
                            curRow(String.Concat("Month", x.ToString)) = dBudget - dAdjustment
                        End If
                    Next
                Else
                    ' A zero or blank total clears all twelve months, rather than leaving old
                    ' values that would no longer match the total.
                    For x As Integer = 0 To 11
                        curRow(String.Concat("Month", x.ToString)) = 0
                    Next
                End If
                ComputeIncomeExpenseTotals(12)
            Else
                ComputeTotal(e.RowHandle, True)
            End If
            '***************************************************************************************************************************************************
            bValueChanged = True
            ' This runs on both paths, after the row's own values are settled, so dependent totals
            ' see the final month and total cells.
            ComputeAllTotalsBasedOnChange(e.Column.AbsoluteIndex, e.RowHandle)
            ' Only the None state is promoted, so a budget already marked New stays New after grid
            ' edits.
            If mState = Enums.ObjectStates.None Then
                mState = Enums.ObjectStates.Changed
                bbiSave.Enabled = True
                btnSave.Enabled = True
            End If


        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub bwComputeIEtotals_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwComputeIEtotals.DoWork
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw.Start()
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub bbiOpen_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles bbiOpen.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            ' The selection dialog sits in a Using block, so it is disposed on every exit,
            ' including the Cancel branch below.
            Using frm As New frmSelectBudget(gUsr)
            Dim sSQL As String = ""
            If mState <> Enums.ObjectStates.None Then
                ' Yes saves through btnSave and then continues opening. No discards the edits by
                ' resetting the state and the save buttons. Cancel leaves the current budget
                ' untouched.
                Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save Changes")
                    Case MsgBoxResult.No
                        bbiSave.Enabled = False
                        btnSave.Enabled = False
                        mState = Enums.ObjectStates.None
                    Case MsgBoxResult.Yes
                        btnSave.PerformClick()
                    Case MsgBoxResult.Cancel
                        Exit Sub
                End Select
            End If
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Not frm.curBudget Is Nothing Then
                    Me.Cursor = Cursors.WaitCursor
                    Cursor.Show()
                    ' mbLoadingBudget is raised while the selected budget's lines are loaded and
                    ' the form is repopulated, and it is lowered once the role restrictions are in
                    ' place.
                    mbLoadingBudget = True
                    frm.curBudget.LoadBudgetLines(sSQL)
                    curBudget = frm.curBudget
                    ClearForm()
                    Me.pnlClientArea.Enabled = True
                    Me.dgBudget.Enabled = True
                    Me.btnSave.Enabled = False
                    ' The client combo is matched by ClientID and then disabled, so an opened
                    ' budget cannot be moved to another client from this form.
                    For Each clnt As Client In cboClients.Items
                        If clnt.ClientID = curBudget.ClientID Then
                            cboClients.SelectedItem = clnt
                            Exit For
                        End If
                    Next
                    cboClients.Enabled = False
                    LoadCurrentBudget(False)
                    bbiSave.Enabled = False
                    btnSave.Enabled = False
                    bbiDelete.Enabled = True
                    mState = Enums.ObjectStates.None
                    ' Users without the "Manage Budgets" role get a read-only view: every grid
                    ' column, the header text boxes and both check boxes are locked, and delete is
                    ' disabled.
                    If gUsr.CheckRoleProperty("Manage Budgets", True) = False Then

                        For Each gcol As DevExpress.XtraGrid.Columns.GridColumn In gvBudget.Columns
                            gcol.OptionsColumn.ReadOnly = True
                        Next
                        chkApproved.Enabled = False
                        chkLocked.Enabled = False
                        txtName.ReadOnly = True
                        txtNote.ReadOnly = True
                        txtYear.ReadOnly = True
                        bbiDelete.Enabled = False
                    End If
                    mbLoadingBudget = False
                    Me.Cursor = Cursors.Default
                    Cursor.Show()
                End If
            End If
            End Using

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub bbiDelete_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles bbiDelete.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            If Not curBudget Is Nothing Then
                ' A locked budget is rejected before an approved one. Because approving also
                ' forces Locked on, an approved budget normally triggers the locked message first.
                If chkLocked.Checked Then
                    MsgBox("This budget is locked, it cannot be deleted while in the locked state.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                ElseIf chkApproved.Checked Then
                    MsgBox("This budget is approved, it cannot be deleted while in the approved state.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If
                Dim sSQL As String = ""
                If MsgBox("Are you sure you want to delete this budget?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                    ' A budget still in the New state has no database row, so it is only cleared
                    ' from the form and no DeleteBudget call is made.
                    If mState <> Enums.ObjectStates.[New] Then
                        Dim sMsg As String = ""
                        sSQL = "EXEC DeleteBudget " & iNull(curBudget.BudgetID, 1, True)
                        ' If the stored procedure call fails, its message is shown and the method
                        ' exits before clearing the form, so the user keeps the budget on screen.
                        If DT.ExecuteSQL(sSQL, sMsg, Nothing) Then
                            MsgBox("The budget was deleted.", MsgBoxStyle.Information, "Budget Deleted")
                        Else
                            MsgBox(sMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                    End If
                    ' After a delete, both curBudget and curClient are dropped and the editing
                    ' areas are disabled, leaving the user only able to open or create another
                    ' budget.
                    ClearForm()
                    curBudget = Nothing
                    curClient = Nothing
                    Me.pnlClientArea.Enabled = False
                    Me.dgBudget.Enabled = False
                    Me.dgTotals.Enabled = False
                    Me.btnSave.Enabled = False
                    Me.bbiSave.Enabled = False
                    Me.bbiDelete.Enabled = False
                End If
            End If


        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' This shared handler also fires for the two check boxes, so it runs in addition to their own
    ''' CheckedChanged handlers. Any of the five controls copies all three text values into
    ''' curBudget and marks the form changed.
    ''' </summary>
    Private Sub txtYear_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkLocked.CheckedChanged, chkApproved.CheckedChanged, txtYear.TextChanged, txtName.TextChanged, txtNote.TextChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            ' bIsLoading keeps programmatic filling of these controls from writing back to
            ' curBudget or marking the budget as changed.
            If Not bIsLoading Then
                If Not curBudget Is Nothing Then
                    With curBudget
                        .Year = CInt(iNull(txtYear.Text, 0, True))
                        .Name = txtName.Text
                        .Note = txtNote.Text
                    End With
                End If
                If mState = Enums.ObjectStates.None Then
                    mState = Enums.ObjectStates.Changed
                    bbiSave.Enabled = True
                    btnSave.Enabled = True
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub chkApproved_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkApproved.CheckedChanged

        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            If Not bIsLoading Then
                If Not curBudget Is Nothing Then
                    curBudget.Approved = chkApproved.Checked
                End If
                ' Approval forces Locked on and disables that box, so an approved budget cannot be
                ' unlocked until approval is removed. Setting chkLocked.Checked here also raises
                ' chkLocked_CheckedChanged when the value actually changes.
                If chkApproved.Checked Then
                    chkLocked.Checked = True
                    chkLocked.Enabled = False
                Else
                    chkLocked.Enabled = True
                End If
                ' Each of these assignments is a Boolean comparison: the client combo is enabled
                ' only while the budget is unlocked, and the grid is editable only while it is not
                ' read-only.
                cboClients.Enabled = chkLocked.Checked = False
                txtYear.ReadOnly = chkApproved.Checked Or chkLocked.Checked
                txtName.ReadOnly = chkLocked.Checked
                gvBudget.OptionsBehavior.ReadOnly = chkLocked.Checked
                gvBudget.OptionsBehavior.Editable = gvBudget.OptionsBehavior.ReadOnly = False
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub chkLocked_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLocked.CheckedChanged

        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            If Not bIsLoading Then

                gvBudget.OptionsBehavior.ReadOnly = chkLocked.Checked
                cboClients.Enabled = chkLocked.Checked = False
                txtYear.ReadOnly = chkLocked.Checked
                txtName.ReadOnly = chkLocked.Checked
                If Not curBudget Is Nothing Then
                    curBudget.Locked = chkLocked.Checked
                End If
                ' This recomputes the year box after the plain locked setting a few lines up, so
                ' that an approved budget keeps its year read-only even if the Locked box is
                ' cleared.
                txtYear.ReadOnly = chkApproved.Checked Or chkLocked.Checked
                gvBudget.OptionsBehavior.Editable = gvBudget.OptionsBehavior.ReadOnly = False
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub
    Private Sub bmiCreateNewBudgetFromCurrent_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bmiCreateNewBudgetFromCurrent.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim sw As New Stopwatch
        sw.Start()
        Try
            ' Unlike opening a budget, answering No here keeps mState as it is, but the state is
            ' overwritten with New further down anyway.
            If mState <> Enums.ObjectStates.None Then
                Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save Changes")
                    Case MsgBoxResult.Cancel
                        Exit Sub
                    Case MsgBoxResult.Yes
                        btnSave.PerformClick()
                    Case MsgBoxResult.No
                End Select
            End If
            If Not curBudget Is Nothing Then
                pnlClientArea.Enabled = True
                dgBudget.Enabled = True
                dgTotals.Enabled = True
                btnSave.Enabled = True
                bbiDelete.Enabled = True
                cboClients.Enabled = False
                txtYear.ReadOnly = False
                txtName.ReadOnly = False
                lblDiff.Text = FormatCurrency(0)
                lblExpense.Text = FormatCurrency(0)
                lblIncome.Text = FormatCurrency(0)
                ' The loaded budget object is turned into the copy in place. Setting BudgetID to
                ' 0, clearing name and note, adding one to Year, and clearing Approved and Locked
                ' make it a fresh, editable budget for the following year.
                curBudget.BudgetID = 0
                curBudget.Name = ""
                curBudget.Note = ""
                curBudget.Year += 1
                curBudget.Approved = False
                curBudget.Locked = False


                Dim frm As New frmBudgetIncreaseDecrease
                frm.ShowDialog()

                ' A zero value in the increase or decrease dialog leaves the copied amounts
                ' unchanged. Any other value is passed to ApplyPercentageChange before the form is
                ' cleared and the grid is rebuilt.
                If frm.nudChange.Value <> 0 Then
                    ApplyPercentageChange(frm.nudChange.Value)
                End If
                frm.Dispose()

                ClearForm()
                ' The client combo is reselected by matching ClientID because ClearForm runs
                ' first, and the combo stays disabled from above.
                For Each clnt As Client In cboClients.Items
                    If clnt.ClientID = Me.curBudget.ClientID Then
                        cboClients.SelectedItem = clnt
                        Exit For
                    End If
                Next
                LoadDataTable()
                LoadCurrentBudget(False)
                ' The New state marks the copy as having no database row, so deleting it only
                ' clears the form and the save buttons stay enabled.
                mState = Enums.ObjectStates.[New]
                btnSave.Enabled = True
                bbiSave.Enabled = True
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

End Class
