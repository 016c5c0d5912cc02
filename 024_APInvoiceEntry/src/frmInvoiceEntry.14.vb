' Loads the GL account and cost center choices for the line item grid on the invoice form, and
' briefly locks the save and close buttons. Each loader runs a stored procedure for the current
' client through DT.SelectFill. It turns each returned row into a ListItem whose text is "number -
' name" and whose value is the ID, then sets that list as the lookup editor of a column in gvILIS.
' Both GL loaders clear and refill arGLExpense and arGLExpenseIDS together, so an item and its ID
' sit at the same position. SetTempButtonState must be called with False before True, because True
' restores the states saved by the False call.
Imports DevExpress.XtraEditors
Imports Common_Objects.LookupList
Imports EventFactory
Imports DevExpress.Data
Imports AlmeVo
Imports Common_Objects
Imports Caliber.Exceptions
Imports APApplicationLayer
Imports APClasses
Imports Serilog
Imports SharedObjects

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Does nothing but the theme fix when curClientID is not positive. Any exception is logged as
    ''' a warning and not shown to the user, and FsThemeFix still runs afterwards.
    ''' </summary>
    Private Sub LoadAllGLAccounts(ByVal LoadingThreaded As Boolean)
        Try
            If curClientID > 0 Then
                Dim CurDS As New DataSet
                Dim errstr As String = ""
                Dim selstr As String = ""
                Dim row As DataRow
                Dim item As ListItem

                ' The client ID is joined straight into the EXEC text as a number.
                selstr = "EXEC LoadAllGLAccounts " & xNullFunctions.iNull(curClientID, 1, True)
                ' A failed fill is logged and shown, but the method keeps going. The lists below
                ' are still cleared, so without a "GL" table the column gets an empty lookup.
                If Not DT.SelectFill(selstr, "GL", CurDS, errstr) Then
                    _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error("{Error}", errstr)
                    MessageBox_THREADSAFE(Me, "Unable to load GL accounts. " & errstr, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                arGLExpense.Clear()
                arGLExpenseIDS.Clear()

                If CurDS.Tables.Contains("GL") Then
                    For Each row In CurDS.Tables("GL").Rows
                        ' For AccountNumber "5000" and AccountName "Supplies" the text is "5000 -
                        ' Supplies". If either part is blank the separator is left out, so the
                        ' text is just "Supplies".
                        item = New ListItem(xNullFunctions.sNull(row("AccountNumber"), 0, True) &
                                           IIf(xNullFunctions.sNull(row("AccountNumber"), 0, True) = "" Or xNullFunctions.sNull(row("AccountName"), 0, True) = "", "", " - ") &
                                           xNullFunctions.sNull(row("AccountName"), 0, True), xNullFunctions.iNull(row("AccountID"), 0, True))

                        ' Tag holds True when Budgeted is greater than zero.
                        item.Tag = xNullFunctions.bNull(xNullFunctions.iNull(row("Budgeted"), 0, True) > 0, 0, True) 'Budgeted
                        item.ClientID = curClientID
                        arGLExpense.Add(item)
                        ' The ID is read back from the item's Value so that it matches the lookup
                        ' value.
                        arGLExpenseIDS.Add(xNullFunctions.iNull(item.Value.ToString, 0, True))
                    Next
                End If

                ' The column's editor is replaced on every call, so the grid shows the list that
                ' was just rebuilt.
                Me.gvILIS.Columns("Expense GL Account").ColumnEdit = BuildRepositoryLookupItem(arGLExpense, "Text", "Value", "GL Account", False)
            End If
        Catch ex As Exception
            _logger.ForContext("MethodName", System.Reflection.MethodInfo.GetCurrentMethod.Name).Warning(ex, ex.Message)
        End Try
        FsThemeFix()
    End Sub

    Private Sub ReLoadExpenseGLAccounts()
        ' With all account types checked, the full list is used and the refund rule below is
        ' skipped.
        If chkAllAccountTypes.Checked = True Then
            LoadAllGLAccounts(False)
            Exit Sub
        Else
            Dim SelStr As String = ""
            If curClientID > 0 Then
                Dim CurDS As DataSet = New DataSet
                Dim errstr As String = ""
                ' Refund invoices choose from income accounts, and all other invoices choose from
                ' expense accounts.
                If curInvoice.Refund Then
                    SelStr = "EXEC LoadIncomeGLAccounts " & xNullFunctions.iNull(curClientID, 1, True)
                Else
                    SelStr = "EXEC LoadExpenseGLAccounts " & xNullFunctions.iNull(curClientID, 1, True)
                End If

                If Not DT.SelectFill(SelStr, "GL", CurDS, errstr) Then
                    _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error("{Error}", errstr)
                    MessageBox_THREADSAFE(Me, "Unable to load GL accounts. " & errstr, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                arGLExpense.Clear()
                arGLExpenseIDS.Clear()
                Dim item As ListItem
                If CurDS.Tables.Contains("GL") Then
                    For Each row As DataRow In CurDS.Tables("GL").Rows
                        item = New ListItem(xNullFunctions.sNull(row("AccountNumber"), 0, True) &
                                       IIf(xNullFunctions.sNull(row("AccountNumber"), 0, True) = "" Or xNullFunctions.sNull(row("AccountName"), 0, True) = "", "", " - ") &
                                       xNullFunctions.sNull(row("AccountName"), 0, True), xNullFunctions.iNull(row("AccountID"), 0, True))

                        item.Tag = xNullFunctions.bNull(xNullFunctions.iNull(row("Budgeted"), 0, True) > 0, 0, True) 'Budgeted

                        arGLExpense.Add(item)
                        arGLExpenseIDS.Add(xNullFunctions.iNull(item.Value, 0, True))
                    Next
                End If

                Me.gvILIS.Columns("Expense GL Account").ColumnEdit = BuildRepositoryLookupItem(arGLExpense, "Text", "Value", "GL Account", False)
            End If
        End If
        FsThemeFix()
    End Sub

    Private Sub LoadCostCenters()
        If curClientID > 0 Then
            Dim CurDS As New DataSet
            Dim errstr As String = ""
            Dim selstr As String = ""
            Dim row As DataRow
            Dim item As ListItem

            ' Users without access to all cost centers see only the ones assigned to their RefID.
            If gUsr.AllCostCenters = False Then
                selstr = "EXEC LoadAssignedCostCenters " & xNullFunctions.iNull(curClientID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)
            Else
                selstr = "EXEC LoadCostCenters " & xNullFunctions.iNull(curClientID, 1, True)
            End If

            ' The result of SelectFill is not checked here, and the loop below reads the "CC"
            ' table directly.
            DT.SelectFill(selstr, "CC", CurDS, errstr)

            ' A new ArrayList is assigned instead of clearing the old one, so earlier references
            ' keep their old contents.
            arCostCenter = New ArrayList
            ' Only users with access to all cost centers get a leading "[NONE]" entry with value
            ' 0.
            If gUsr.AllCostCenters = True Then arCostCenter.Add(New ListItem("[NONE]", 0))
            For Each row In CurDS.Tables("CC").Rows
                item = New ListItem(xNullFunctions.sNull(row("CostCenterNumber"), 0, True) &
                                    IIf(xNullFunctions.sNull(row("CostCenterNumber"), 0, True) = "" Or xNullFunctions.sNull(row("CostCenterName"), 0, True) = "", "", " - ") &
                                    xNullFunctions.sNull(row("CostCenterName"), 0, True), xNullFunctions.iNull(row("CostCenterID"), 0, True))
                arCostCenter.Add(item)
            Next

            Me.gvILIS.Columns("Cost Center").ColumnEdit = BuildRepositoryLookupItem(arCostCenter, "Text", "Value", "Cost Center", False)
        End If
        FsThemeFix()
    End Sub

    Private Sub SetTempButtonState(ByVal Enable As Boolean)
        ' The current enabled states are saved before the buttons are disabled. A second False
        ' call in a row would save the disabled states and overwrite the earlier ones.
        If Enable = False Then
            mSaveButtonState = GetControlEnable_THREADSAFE(Me.btnSave)
            mSaveExitButtonState = GetControlEnable_THREADSAFE(Me.btnSaveNew)
            mCloseButtonState = GetControlEnable_THREADSAFE(Me.btnClose)

            SetControlEnable_THREADSAFE(Me.btnSave, False)
            SetControlEnable_THREADSAFE(Me.btnSaveNew, False)
            SetControlEnable_THREADSAFE(Me.btnClose, False)
        Else
            ' Restores the saved states instead of forcing the buttons on, so a button that was
            ' disabled before stays disabled.
            SetControlEnable_THREADSAFE(Me.btnSave, mSaveButtonState)
            SetControlEnable_THREADSAFE(Me.btnSaveNew, mSaveExitButtonState)
            SetControlEnable_THREADSAFE(Me.btnClose, mCloseButtonState)
        End If
    End Sub
End Class
