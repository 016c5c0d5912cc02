' Keeps the client picker and the client-code picker of the vendor credit form in step, and
' reloads every list that depends on the chosen client. A pick in either combo runs one shared
' handler. It mirrors the choice into the other combo and stores the client ID and accounting
' basis in form fields. It then reloads vendors, other payees, payment accounts, expense accounts,
' cost centres and the grid's per-row dropdowns, in an order where each loader finds the fields it
' reads already set. The Leave handlers move focus onward according to which client panel sits
' further left.
Imports System.Reflection
Imports AlmeVo
Imports LoggingService

Partial Public Class frmVendorCredit
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub cboClients_Leave(sender As Object, e As EventArgs) Handles cboClients.Leave
        ' Every method here logs entry and times its body. It logs and rethrows any exception, and
        ' logs the elapsed milliseconds in Finally, so the timing is written whether the body
        ' succeeds or fails.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' While bSwitching is set, leaving the box does not move focus.
            If Not bSwitching Then
                ' A smaller Left means the client panel comes before the code panel, so leaving it
                ' empty sends the user to the code box. If the client panel is not first, or both
                ' Lefts are equal, focus goes straight to vendors.
                If pnlClient.Left < pnlCode.Left Then
                    If cboClients.SelectedItem Is Nothing Then
                        ' Typed text that matched no item still counts as an entry, so focus skips
                        ' the code box and goes to vendors.
                        If cboClients.Text = "" Then
                            cboCodes.Focus()
                        Else
                            cboVendors.Focus()
                        End If
                    Else
                        If cboClients.SelectedItem Is Nothing And cboClients.Text = "" Then
                            cboCodes.Focus()
                        Else
                            cboVendors.Focus()
                        End If
                    End If
                Else
                    cboVendors.Focus()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub cboCodes_Leave(sender As Object, e As EventArgs) Handles cboCodes.Leave
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If Not bSwitching Then
                ' Mirror of cboClients_Leave: the code panel is first when pnlClient lies to its
                ' right, and an empty code box hands focus back to the client box.
                If pnlClient.Left > pnlCode.Left Then
                    If cboCodes.SelectedItem Is Nothing Then
                        If cboCodes.Text = "" Then
                            cboClients.Focus()
                        Else
                            cboVendors.Focus()
                        End If
                    Else
                        If cboCodes.SelectedItem Is Nothing And cboCodes.Text = "" Then
                            cboClients.Focus()
                        Else
                            cboVendors.Focus()
                        End If
                    End If
                Else
                    cboVendors.Focus()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Handles selection in both client combos, and sender tells which one changed.
    ''' </summary>
    Private Sub cboClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClients.SelectedIndexChanged, cboCodes.SelectedIndexChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' This handler sets the other combo's SelectedIndex, which raises this event again.
            ' bSelecting is raised meanwhile, so the nested call does nothing and the reloads run
            ' once per pick.
            If Not bSelecting Then

                ' The four payment and expense lists are emptied first so none keeps entries from
                ' the previous client.
                arGLExpense.Clear()
                arGLExpenseIDS.Clear()
                arAPDebitAccount.Clear()
                arAPDebitAccountIDs.Clear()
                Dim dataSet As DataSet
                Dim oItem As Common_Objects.ListItem
                ' A cleared selection goes to the Else branch, which disables and empties the
                ' vendor list instead of reloading it.
                If Not (DirectCast(sender, SharedObjects.kwCombobox).SelectedItem Is Nothing) Then
                    dataSet = New DataSet()
                    Dim errorString As String = ""

                    bSelecting = True
                    If sender Is cboClients Then
                        If Not (cboClients.SelectedItem Is Nothing) Then
                            If Not (cboClients.SelectedItem Is Nothing) Then

                                ' Selects the first code entry with the same ClientID; if none
                                ' matches, cboCodes keeps its current selection.
                                For i As Integer = 0 To cboCodes.Items.Count - 1
                                    If DirectCast(cboCodes.Items(i), InvoiceClient).ClientID = DirectCast(cboClients.SelectedItem, InvoiceClient).ClientID Then
                                        cboCodes.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Else
                        If Not (cboCodes.SelectedItem Is Nothing) Then
                            If Not (cboCodes.SelectedItem Is Nothing) Then
                                ' Same match in the other direction, so a pick in the code box
                                ' selects the client with that ClientID.
                                For i As Integer = 0 To cboClients.Items.Count - 1
                                    If DirectCast(cboClients.Items(i), InvoiceClient).ClientID = DirectCast(cboCodes.SelectedItem, InvoiceClient).ClientID Then
                                        cboClients.SelectedIndex = i
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                    bSelecting = False

                    ' Client data is read from cboClients whichever combo was picked.
                    If Not (cboClients.SelectedItem Is Nothing) Then
                        Dim oC As InvoiceClient = DirectCast(cboClients.SelectedItem, InvoiceClient)
                        curClientID = oC.ClientID
                        curBasis = oC.APBasis
                        ' The post-to-GL box and posting date are shown only for a client on the
                        ' accrued basis.
                        chkPostToGL.Visible = (curBasis = Enums.AccountingBasis.AccruedBasis)
                        dtpPostingDate.Visible = (curBasis = Enums.AccountingBasis.AccruedBasis)


                        ' If cost centres are forced for this client, the column is shown.
                        ' Otherwise the arColumns entry under the cost-centre header hides its
                        ' column when its Value tests false, and an error in that lookup leaves
                        ' the column as it was.
                        If SharedObjects.Globals.CCSettings.ForceCostCenters(curClientID) Then
                            dgMain.Columns.Item(colCostCenter.Name).Visible = True
                        Else
                            Try
                                For Each item As Common_Objects.ListItem In arColumns
                                    If item.Text = colCostCenter.HeaderText AndAlso Not xNullFunctions.bNull(item.Value, 0, True) Then
                                        dgMain.Columns.Item(item.Tag).visible = False
                                        Exit For
                                    End If
                                Next
                            Catch ex As Exception

                            End Try
                        End If
                        ' The workflow definition is loaded once per InvoiceClient and stored on
                        ' it, so picking the same client again skips the load.
                        If oC.PaymentWorkflowDef Is Nothing Then
                            Dim ooc As New Common_Objects.Client(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                            ooc.ClientID = oC.ClientID
                            ooc.LoadPaymentWorkflowDefinition(0)
                            oC.PaymentWorkflowDef = ooc.PaymentWorkflowDef
                        End If

                    End If
                    ' After the first pass the payee is cleared so LoadVendors cannot reselect a
                    ' payee of the previous client. On the first pass curPayeeID survives and the
                    ' saved vendor can be reselected.
                    If Not bIsFirst Then
                        curPayeeID = 0
                    End If

                    ' Runs after curClientID is set because it loads vendors for that ID; it also
                    ' reloads other payees.
                    Call LoadVendors()

                    Dim sSQL As String = ""
                    sSQL = "EXEC LoadPaymentGLAccounts " & xNullFunctions.iNull(curClientID, 1, True)
                    ' A failure here returns early. Vendors and other payees are already reloaded,
                    ' but arAPDebitAccount stays empty. The expense accounts, cost centres and
                    ' grid row choices are reloaded; the post-to-GL box is left as it was.
                    If Not Globals.DT.SelectFill(sSQL, "G", dataSet, errorString) Then
                        MsgBox("Payment Accounts Failed to Load." & vbNewLine & errorString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        LoadExpenseGLAccounts()
                        LoadCostCenters()
                        Call LoadComboRows()
                        Exit Sub
                    End If

                    ' Only accounts whose BankID comes out above 0 become payment accounts. Names
                    ' and IDs are added in the same step, so their indexes line up.
                    For Each dr As DataRow In dataSet.Tables("G").Rows
                        If xNullFunctions.iNull(dr("BankID"), 0, True) > 0 Then
                            oItem = New Common_Objects.ListItem
                            oItem.Text = xNullFunctions.sNull(dr("AccountDisplayName"), 0, True)
                            oItem.Value = xNullFunctions.iNull(dr("AccountID"), 0, True)
                            arAPDebitAccount.Add(oItem)
                            arAPDebitAccountIDs.Add(xNullFunctions.iNull(dr("AccountID"), 0, True))
                        End If
                    Next


                    ' In read-only mode the payee boxes keep whatever enabled state they had.
                    If Not bReadOnly Then
                        cboVendors.Enabled = True
                    End If

                    If Not bReadOnly Then
                        cmbEmployee.Enabled = True
                    End If

                    If Not bReadOnly Then
                        cboOtherPayee.Enabled = True
                    End If
                Else

                    ' Disabling cboVendors also disables cboVendorCode through
                    ' cboVendors_EnabledChanged. The employee and other-payee boxes are left as
                    ' they are.
                    cboVendors.Enabled = False
                    cboVendors.Items.Clear()
                    cboVendors.Text = ""
                    curClientID = 0
                    curBasis = Nothing

                End If
                ' These three run on both branches. LoadComboRows must come last because it copies
                ' the lists the first two fill.
                LoadExpenseGLAccounts()

                LoadCostCenters()

                Call LoadComboRows()

                ' The box is ticked only for a new credit with auto-check on; with a credit loaded
                ' it is unticked here.
                If mAutoCheckPostToGL And mCurVendorCredit Is Nothing Then
                    chkPostToGL.Checked = True
                Else
                    chkPostToGL.Checked = False
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Refills the expense-account and cost-centre dropdowns of every grid row from arGLExpense and
    ''' arCostCenter.
    ''' </summary>
    Private Sub LoadComboRows()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim expenseColIndex As Integer = dgMain.Columns.IndexOf(colExpenseGLAccount)
            Dim costColIndex As Integer = dgMain.Columns.IndexOf(colCostCenter)

            For Each row As DataGridViewRow In dgMain.Rows
                Dim comboCell As DataGridViewComboBoxCell = DirectCast(row.Cells(expenseColIndex), DataGridViewComboBoxCell)
                ' accountCell is the cost-centre cell.
                Dim accountCell As DataGridViewComboBoxCell = DirectCast(row.Cells(costColIndex), DataGridViewComboBoxCell)

                comboCell.Items.Clear()
                accountCell.Items.Clear()

                ' Cells receive only each item's Text, so a cell value is a display string rather
                ' than an ID.
                For Each item As Common_Objects.ListItem In arGLExpense
                    comboCell.Items.Add(item.Text)
                Next
                For Each item As Common_Objects.ListItem In arCostCenter
                    accountCell.Items.Add(item.Text)
                Next
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Fills cboVendors and cboVendorCode for curClientID, reselects the current vendor payee, then
    ''' loads other payees.
    ''' </summary>
    Private Sub LoadVendors()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim dataSet As New DataSet
            Dim errorString As String = ""
            Dim sSQL As String = ""
            Dim Item As Common_Objects.ListItem
            Dim isValid As Boolean
            sSQL = "EXEC LoadVendorsForClientShort " & xNullFunctions.iNull(curClientID, 1, True)
            Dim bLoaded As Boolean = Globals.DT.SelectFill(sSQL, "V", dataSet, errorString)
            ' Both vendor lists are cleared before the result is checked, so a failed load leaves
            ' them empty rather than showing the previous client's vendors. Other payees are still
            ' loaded on that path.
            cboVendors.Items.Clear()
            cboVendorCode.Items.Clear()
            cboVendors.Text = ""
            If Not bLoaded Then
                MsgBox("Vendors Failed to Load." & vbNewLine & errorString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Call LoadOtherPayees()
                Exit Sub
            End If
            For Each dr As DataRow In dataSet.Tables("V").Rows
                isValid = True
                If xNullFunctions.bNull(dr("IsActive"), 0, True) = False Then
                    isValid = False
                End If
                ' An inactive vendor is kept only when it is the vendor payee of the credit being
                ' shown. For example, with mCurVendorCredit paying vendor 42, an inactive vendor
                ' 42 is listed but an inactive vendor 43 is not.
                If mCurVendorCredit IsNot Nothing And Not isValid Then
                    If mCurVendorCredit.PayeeType = Enums.ObjectTypes.Vendor Then
                        If mCurVendorCredit.PayeeID = xNullFunctions.iNull(dr("VendorID"), 0, True) Then
                            isValid = True
                        End If
                    End If

                End If
                If isValid Then

                    Item = New Common_Objects.ListItem
                    Item.Text = xNullFunctions.sNull(dr("VendorName"), 0, True)
                    Item.Value = xNullFunctions.iNull(dr("VendorID"), 0, True)
                    ' Tag carries the vendor's PaymentTypesTerms text.
                    Item.Tag = xNullFunctions.sNull(dr("PaymentTypesTerms"), 0, True)
                    cboVendors.Items.Add(Item)

                    Dim Item2 As Common_Objects.ListItem = New Common_Objects.ListItem
                    Item2.Text = xNullFunctions.sNull(dr("VendorCode"), 0, True)
                    Item2.Value = xNullFunctions.iNull(dr("VendorID"), 0, True)
                    ' Each code entry points through Tag to its name entry. Both lists are filled
                    ' in the same order, one entry per vendor.
                    Item2.Tag = Item
                    cboVendorCode.Items.Add(Item2)
                End If


            Next
            ' Selects the first vendor whose ID equals curPayeeID; if that vendor was filtered out
            ' or absent, nothing is selected.
            If mCurPayeeType = Enums.ObjectTypes.Vendor AndAlso curPayeeID > 0 Then
                For Each oi As Common_Objects.ListItem In cboVendors.Items
                    If oi.Value = curPayeeID Then
                        cboVendors.SelectedItem = oi
                        Exit For
                    End If
                Next
            End If

            Call LoadOtherPayees()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Fills cboOtherPayee for the client selected in cboClients, passing 0 as the client ID when
    ''' none is selected.
    ''' </summary>
    Private Sub LoadOtherPayees()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim dataSet As New DataSet
            Dim errorString As String = ""
            Dim oItem As Common_Objects.ListItem
            Dim selectedClientID As Integer = 0
            If Not (cboClients.SelectedItem Is Nothing) Then
                selectedClientID = DirectCast(cboClients.SelectedItem, InvoiceClient).ClientID
            End If
            Dim sSQL As String = ""
            sSQL = "EXEC LoadOtherPayees " & xNullFunctions.iNull(selectedClientID, 1, True) & ",1"
            Dim bLoaded As Boolean = Globals.DT.SelectFill(sSQL, "V", dataSet, errorString)
            cboOtherPayee.Items.Clear()
            cboOtherPayee.Text = ""
            ' The new-payee entry with Value -1 is added before the load is checked, so it stays
            ' the first item even when the load fails.
            oItem = New Common_Objects.ListItem
            oItem.Text = "<new payee>"
            oItem.Value = -1
            cboOtherPayee.Items.Add(oItem)
            If Not bLoaded Then
                MsgBox("Other Payees Failed to Load." & vbNewLine & errorString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            For Each dr As DataRow In dataSet.Tables("V").Rows
                oItem = New Common_Objects.ListItem
                oItem.Text = xNullFunctions.sNull(dr("PayeeName"), 0, True)
                oItem.Value = xNullFunctions.iNull(dr("PayeeID"), 0, True)
                cboOtherPayee.Items.Add(oItem)
            Next

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the vendor-code box enabled exactly when the vendor box is, including after the
    ''' selection handler's enable and disable calls.
    ''' </summary>
    Private Sub cboVendors_EnabledChanged(sender As Object, e As EventArgs) Handles cboVendors.EnabledChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            cboVendorCode.Enabled = cboVendors.Enabled
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
End Class
