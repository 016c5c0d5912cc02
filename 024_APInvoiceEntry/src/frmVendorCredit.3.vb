' Sets up a vendor credit entry form: it fills the client and employee pickers, copies a saved
' credit into the controls and the first grid row, and locks editing when the form is read-only or
' the credit is already posted to GL. It also sets the starting focus and sends Tab from the date
' pickers into the grid. Load runs LoadCombos first, because every later selection loop searches
' combo items that must already be there. State shared through the form's fields includes
' mCurVendorCredit, curClientID, curPayeeID, mCurPayeeType, mbReadOnly, bIsFirst and the lookup
' lists arGLExpense and arCostCenter.
Imports ControlsLib
Imports Common_Objects
Imports SharedObjects
Imports CaliberData
Imports CommonClasses
Imports System.Drawing.Printing
Imports AlmeVo
Imports LoggingService

Partial Public Class frmVendorCredit
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Activated fires each time the form regains focus, so bIsFirst limits the focus logic to the
    ''' first activation. The client panel's Left position chooses which picker gets focus: at 4 it
    ''' is cboClients, otherwise cboCodes.
    ''' </summary>
    Private Sub frmInvoiceEntry_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Every method here follows the same pattern: Enter logs the call and its arguments, Fault
        ' logs an exception before the bare Throw rethrows it with its stack intact, and Finally
        ' logs the elapsed milliseconds whether or not the body failed.
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If bIsFirst = True Then
                If pnlClient.Left = 4 Then
                    cboClients.Focus()
                Else
                    cboCodes.Focus()
                End If
                ' The flag is cleared after focusing so that returning to the form later does not
                ' pull focus back to the client picker.
                bIsFirst = False
                Me.BringToFront()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub frmInvoiceEntry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim rw As DataGridViewRow

            pbClient.Image = ImageList2.Images(0)
            pbClient.Cursor = Cursors.Hand
            pbVendorSwitch.Image = ImageList2.Images(0)
            ' The header is right-aligned to match the amount column.
            colExtendedPrice.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' This must run before the restore steps below, or the searches through cboClients and
            ' cmbEmployee would find no items and leave nothing selected.
            LoadCombos()
            LoadSwitchSetting()
            ' Post to GL is ticked by default only for a new credit; an existing credit keeps the
            ' state restored from its PostedToGL flag further down.
            If mAutoCheckPostToGL = True And mCurVendorCredit Is Nothing Then
                chkPostToGL.Checked = True
            End If
            If mCurVendorCredit IsNot Nothing Then
                ' A credit whose ClientID is 0 or less skips the whole restore, including dates,
                ' reference number and the grid row.
                If mCurVendorCredit.ClientID > 0 Then
                    ' Items are matched by ClientID. If none match, the current selection stays as
                    ' it is.
                    For Each invCli As InvoiceClient In cboClients.Items
                        If invCli.ClientID = mCurVendorCredit.ClientID Then
                            cboClients.SelectedItem = invCli
                            Exit For
                        End If
                    Next
                    ' mCurPayeeType is not set here, so it must be assigned before Load for the
                    ' correct radio button and list to be chosen.
                    curPayeeID = mCurVendorCredit.PayeeID

                    ' DoEvents processes queued window messages, so anything raised by the client
                    ' selection finishes before the payee lists are searched.
                    System.Windows.Forms.Application.DoEvents()
                    ' Each payee type checks its own radio button and picks the list item whose
                    ' Value equals curPayeeID. A payee type other than these three leaves the
                    ' radios and lists unchanged.
                    Select Case mCurPayeeType
                        Case AlmeVo.Enums.ObjectTypes.Vendor
                            rdoVendor.Checked = True
                            If curPayeeID > 0 Then
                                For Each vend As ListItem In cboVendors.Items
                                    If vend.Value = curPayeeID Then
                                        cboVendors.SelectedItem = vend
                                        Exit For
                                    End If
                                Next
                            End If
                        Case AlmeVo.Enums.ObjectTypes.Employee
                            rdoEmployee.Checked = True
                            If curPayeeID > 0 Then
                                For Each empl As ListItem In cmbEmployee.Items
                                    If empl.Value = curPayeeID Then
                                        cmbEmployee.SelectedItem = empl
                                        Exit For
                                    End If
                                Next
                            End If
                        Case AlmeVo.Enums.ObjectTypes.OtherPayee
                            rdoOtherPayee.Checked = True
                            If curPayeeID > 0 Then
                                For Each oth As ListItem In cboOtherPayee.Items
                                    If oth.Value = curPayeeID Then
                                        cboOtherPayee.SelectedItem = oth
                                        Exit For
                                    End If
                                Next
                            End If
                    End Select
                    System.Windows.Forms.Application.DoEvents()

                    dtpEntryDate.Value = mCurVendorCredit.EntryDate
                    ' The posting date is restored only for a posted credit; otherwise
                    ' dtpPostingDate keeps its current value.
                    If mCurVendorCredit.PostedToGL = True Then
                        chkPostToGL.Checked = True
                        dtpPostingDate.Value = mCurVendorCredit.PostToGLDate
                    End If

                    txtRefNumber.Text = mCurVendorCredit.RefNumber

                    ' A stored credit fills exactly one grid line, and this line assumes dgMain
                    ' already has a row at index 0.
                    rw = dgMain.Rows(0)

                    ' Combo cells hold display text, not IDs, so the stored ID is looked up in the
                    ' list. For example, a CreditGLAccountID of 40 writes the Text of the item
                    ' whose Value is 40, and no match leaves the cell blank or unchanged.
                    For Each li As ListItem In arGLExpense
                        If mCurVendorCredit.CreditGLAccountID = li.Value Then
                            CType(rw.Cells(colExpenseGLAccount.Index), DataGridViewComboBoxCell).Value = li.Text
                            Exit For
                        End If
                    Next
                    For Each li As ListItem In arCostCenter
                        If mCurVendorCredit.CostCenterID = li.Value Then
                            CType(rw.Cells(colCostCenter.Index), DataGridViewComboBoxCell).Value = li.Text
                            Exit For
                        End If
                    Next
                    rw.Cells(colDescription.Index).Value = mCurVendorCredit.Description
                    rw.Cells(colExtendedPrice.Index).Value = mCurVendorCredit.Amount
                    rw.Cells(colIs1099.Index).Value = mCurVendorCredit.Is1099Item
                End If
            End If
            ' In read-only mode the client and payee pickers and radios are disabled. Selections
            ' are then reapplied from curClientID and curPayeeID, so this block works even when
            ' mCurVendorCredit is Nothing.
            If mbReadOnly = True Then
                cboCodes.Enabled = False
                cboClients.Enabled = False
                cboVendorCode.Enabled = False

                cboVendors.Enabled = False
                cboOtherPayee.Enabled = False
                cmbEmployee.Enabled = False

                rdoVendor.Enabled = False
                rdoEmployee.Enabled = False
                rdoOtherPayee.Enabled = False

                If curClientID > 0 Then
                    For Each invCli As InvoiceClient In cboClients.Items
                        If invCli.ClientID = curClientID Then
                            cboClients.SelectedItem = invCli
                            Exit For
                        End If
                    Next
                End If

                Select Case mCurPayeeType
                    Case AlmeVo.Enums.ObjectTypes.Vendor
                        rdoVendor.Checked = True
                        If curPayeeID > 0 Then
                            For Each vend As ListItem In cboVendors.Items
                                If vend.Value = curPayeeID Then
                                    cboVendors.SelectedItem = vend
                                    Exit For
                                End If
                            Next
                        End If
                    Case AlmeVo.Enums.ObjectTypes.Employee
                        rdoEmployee.Checked = True
                        If curPayeeID > 0 Then
                            For Each empl As ListItem In cmbEmployee.Items
                                If empl.Value = curPayeeID Then
                                    cmbEmployee.SelectedItem = empl
                                    Exit For
                                End If
                            Next
                        End If
                    Case AlmeVo.Enums.ObjectTypes.OtherPayee
                        rdoOtherPayee.Checked = True
                        If curPayeeID > 0 Then
                            For Each oth As ListItem In cboOtherPayee.Items
                                If oth.Value = curPayeeID Then
                                    cboOtherPayee.SelectedItem = oth
                                    Exit For
                                End If
                            Next
                        End If
                End Select
                System.Windows.Forms.Application.DoEvents()

            End If
            ' This lock needs both an existing credit and a ticked box, so the default tick given
            ' to new credits above never triggers it. In practice it applies to credits restored
            ' as PostedToGL.
            If chkPostToGL.Checked = True And mCurVendorCredit IsNot Nothing Then
                dgMain.ReadOnly = True
                cboCodes.Enabled = False
                cboClients.Enabled = False
                cboVendorCode.Enabled = False

                cboVendors.Enabled = False
                cboOtherPayee.Enabled = False
                cmbEmployee.Enabled = False

            End If
            ' When no employee is selected, the first one in the list becomes the default.
            If cmbEmployee.SelectedItem Is Nothing And cmbEmployee.Items.Count > 0 Then
                cmbEmployee.SelectedIndex = 0
            End If
            ' The default other payee is index 1, not 0, so this needs at least two items; with a
            ' single item nothing is selected.
            If cboOtherPayee.SelectedItem Is Nothing And cboOtherPayee.Items.Count > 1 Then
                cboOtherPayee.SelectedIndex = 1
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a contact's name by running GetContactNameFromID with the ID formatted by
    ''' xNullFunctions.iNull. The result is whatever whereCond holds after SelectScalarString
    ''' returns, and whereCond starts as an empty string.
    ''' </summary>
    Private Function GetPayeeName(ByVal cID As Integer) As String
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim whereCond As String = ""
            Dim extraCond As String = ""
            Dim q As String = ""
            q = "EXEC GetContactNameFromID " & xNullFunctions.iNull(cID, 1, True)
            Globals.DT.SelectScalarString(q, whereCond, extraCond)
            Return whereCond
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' Writes a value into one cell of dgMain, found by column name. The GL account and cost center
    ''' columns take an ID, which is translated to its display text, while every other column gets
    ''' the value as given. An unknown column name changes nothing. For example, LoadCell(0,
    ''' "colCostCenter", 7) writes the Text of the arCostCenter item whose Value is 7.
    ''' </summary>
    Private Sub LoadCell(ByVal rowIndex As Integer, ByVal colName As String, ByVal value As Object)
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {rowIndex, colName, value}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            For Each col As DataGridViewColumn In dgMain.Columns
                If col.Name = colName Then
                    If colName = "colExpenseGLAccount" Then
                        For Each gl As ListItem In arGLExpense
                            ' The Object value is compared with each item's Value by late-bound
                            ' equality, so a numeric ID can match the stored ID.
                            If value = gl.Value Then
                                CType(dgMain.Rows(rowIndex).Cells(col.Index), DataGridViewComboBoxCell).Value = gl.Text
                                Exit For
                            End If
                        Next
                        ' Leaving the column loop here stops the raw ID from overwriting the
                        ' translated text at the generic assignment below. When no item matches,
                        ' the cell is left untouched.
                        Exit For
                    End If
                    If colName = "colCostCenter" Then
                        For Each cc As ListItem In arCostCenter
                            If value = cc.Value Then
                                CType(dgMain.Rows(rowIndex).Cells(col.Index), DataGridViewComboBoxCell).Value = cc.Text
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                    ' Columns without a lookup list, such as description, amount and the 1099
                    ' flag, receive the value unchanged.
                    dgMain.Rows(rowIndex).Cells(col.Index).Value = value
                    Exit For
                End If
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Fills cboClients and cboCodes from the clients assigned to gUsr.RefID, then fills
    ''' cmbEmployee from LoadEmployees. One DataSet holds both result tables under separate names.
    ''' </summary>
    Private Sub LoadCombos()
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim dts As New DataSet
            Dim whereClause As String = ""
            Dim curCli As InvoiceClient = Nothing
            Dim q As String = ""

            q = "EXEC [LoadAllAssignedClients] " & xNullFunctions.iNull(gUsr.RefID, 1, True)
            Globals.DT.SelectFill(q, "Clients", dts, whereClause)
            ' Both lists are cleared first so that a repeat call does not duplicate items.
            cboClients.Items.Clear()
            cboCodes.Items.Clear()
            For Each dr As DataRow In dts.Tables("Clients").Rows
                ' Each row yields two separate InvoiceClient objects, differing only in the
                ' Boolean constructor argument, one for each combo. Because both are added in the
                ' same order, an index in cboClients refers to the same client row as that index
                ' in cboCodes.
                Dim invC As New InvoiceClient(dr, False)
                Dim invC2 As New InvoiceClient(dr, True)
                If curClientID = invC.ClientID Then
                    curCli = invC
                End If
                cboClients.Items.Add(invC)
                cboCodes.Items.Add(invC2)
            Next
            ' The client matching curClientID is preselected only when it appears in the assigned
            ' list, and only then is its last payment GL account fetched.
            If curCli IsNot Nothing Then
                cboClients.SelectedItem = curCli
                GetLastPaymentGLAccount()
            End If
            If curClientID > 0 Then
                For Each li As ListItem In cboVendors.Items
                    If curClientID = li.Value Then
                        cboVendors.SelectedItem = li
                        Exit For
                    End If
                Next
            End If
            q = "EXEC LoadEmployees"
            Globals.DT.SelectFill(q, "Emp", dts, whereClause)
            cmbEmployee.Items.Clear()
            For Each dr As DataRow In dts.Tables("Emp").Rows
                Dim emp As New Common_Objects.Employee(dr, Nothing)
                ' Each item shows DisplayNameFL and carries EmployeeID as its Value, which the
                ' payee restore in Load compares with curPayeeID. The full Employee object is kept
                ' in Tag.
                Dim li As New Common_Objects.ListItem(emp.DisplayNameFL, emp.EmployeeID)
                li.Tag = emp
                cmbEmployee.Items.Add(li)
            Next

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Runs GetLastPaymentGLAccountForClient for curClientID and reads an integer into lgcID
    ''' through SelectScalarInteger. It is called from LoadCombos only after curClientID matched a
    ''' loaded client.
    ''' </summary>
    Private Sub GetLastPaymentGLAccount()
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim whereClause As String = ""
            Dim lgcID As Integer = 0
            Dim q As String = ""

            q = "EXEC GetLastPaymentGLAccountForClient " & xNullFunctions.iNull(curClientID, 1, True)
            Globals.DT.SelectScalarInteger(q, lgcID, whereClause)

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Tab leaving the entry date goes straight to the grid when the posting date is hidden, and
    ''' Tab leaving the posting date always does. Returning True consumes the key so the normal tab
    ''' order does not move focus again. keyData must equal Tab exactly, so Shift+Tab falls through
    ''' to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {msg, keyData}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If keyData = System.Windows.Forms.Keys.Tab Then
                If dtpEntryDate.Focused = True And dtpPostingDate.Visible = False Then
                    dgMain.Focus()
                    Return True
                ElseIf dtpPostingDate.Focused = True Then
                    dgMain.Focus()
                    Return True
                Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If
            Else
                Return MyBase.ProcessCmdKey(msg, keyData)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

End Class
