' Decides whether the board-approval controls are shown and enabled for the current client, writes
' edited grid cells back onto invoice line items, and saves and restores the user's layout
' switches. SetBoardApproval reads the client's payment workflow definition, loading it and
' caching it on the client item when absent. It then tests the invoice total, the payment method
' and the GL accounts against the board threshold and account list. SetLIValue calls
' SetBoardApproval whenever an expense account is assigned, so a change of account re-evaluates
' approval. SaveSwitchSetting and LoadSwitchSetting share invswitch.ini under the user settings
' path, holding ClientFirst, VendorFirst and ShowAllAccounts as key=value lines.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports System.Reflection
Imports Common_Objects
Imports ControlsLib
Imports Serilog
Imports CommonObjects
Imports CaliberData
Imports AP
Imports APClasses
Imports SharedObjects
Imports StaticObjects
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports AlmeVo.xStringFunctions
Imports AlmeVo.Globals
Imports CaliberDocuments
Imports UserLibrary

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub SetBoardApproval()
        'board-approval-functionality
        Dim selectedClient As InvoiceClient = Nothing

        ' Starts True so that, when the workflow covers all accounts, only the threshold and
        ' payment-method test can clear it.
        Dim isInnSelectedAccount As Boolean = True

        If Not IsNothing(cboClients.Items) Then
            ' Finds the client item matching curClientID and selects it if another item is
            ' selected; when none matches, selectedClient stays Nothing and only the ready-to-pay
            ' check at the end runs.
            For Each ic As InvoiceClient In cboClients.Items
                If ic.ClientID = curClientID Then
                    If cboClients.SelectedItem IsNot ic Then
                        cboClients.SelectedItem = ic
                    End If
                    selectedClient = ic
                    Exit For
                End If
            Next
        End If


        If Not selectedClient Is Nothing Then
            ' The workflow definition is loaded at most once per client item and kept on it, so
            ' later calls skip the load.
            If selectedClient.PaymentWorkflowDef Is Nothing Then
                Dim c As New Common_Objects.Client(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                c.ClientID = selectedClient.ClientID
                LoadPaymentWorkflowDefinitionLocal(Globals.DT, c, c.ClientID, curInvoice.InvoiceID)
                selectedClient.PaymentWorkflowDef = c.PaymentWorkflowDef
            End If

            RequiresBoardApproval(selectedClient.PaymentWorkflowDef)

            If selectedClient.PaymentWorkflowDef.BoardApproved = True Then
                Dim boardAdvancedOptions As Common_Objects.BoardAdvancedOptions = selectedClient.PaymentWorkflowDef.BoardAdvOptions

                ' Approval does not apply when the total in lblTotal is below the threshold or the
                ' payment method is online or manual; with a threshold of 5000, a total of 4999.99
                ' clears the flag.
                If decNull(lblTotal.Text) < boardAdvancedOptions.Threshold Or IsOnlineOrManualPaymentMethod() Then
                    isInnSelectedAccount = False
                End If

                ' With the options limited to selected accounts, approval applies only if the
                ' selected bank GL account or any line item's expense GL account is in
                ' SelectedAccounts. This is tested only when the threshold test left the flag
                ' True.
                If Not selectedClient.PaymentWorkflowDef.BoardAdvOptions.AllAccounts Then
                    If isInnSelectedAccount Then
                        isInnSelectedAccount = False
                        If Not IsNothing(cboBankGLAccounts.SelectedItem) Then
                            Dim li As Common_Objects.ListItem = CType(cboBankGLAccounts.SelectedItem, Common_Objects.ListItem)
                            If boardAdvancedOptions.SelectedAccounts.Contains(li.Value) Then
                                isInnSelectedAccount = True
                            End If
                        End If

                        If isInnSelectedAccount = False Then
                            For Each ili As APClasses.InvoiceLineItem In curInvoice.LineItems
                                If boardAdvancedOptions.SelectedAccounts.Contains(ili.ExpenseGLAccountID) Then
                                    isInnSelectedAccount = True
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If

                If isInnSelectedAccount Then

                    ' More than one required approval shows the button and locks the checkbox; a
                    ' single approval leaves the checkbox editable unless BoardApprovedComp is
                    ' set.
                    If selectedClient.PaymentWorkflowDef.BoardApprovedNum > 1 Then
                        btnBoardApproved.Visible = True
                        chkBoardApproved.Enabled = False
                    Else
                        btnBoardApproved.Visible = False
                        chkBoardApproved.Enabled = If(selectedClient.PaymentWorkflowDef.BoardApprovedComp, False, True)
                    End If

                    dtpBoardApproved.Enabled = chkBoardApproved.Checked
                Else
                    ' When approval does not apply, the checkbox is also unchecked, so no earlier
                    ' approval stays on the invoice.
                    btnBoardApproved.Visible = False
                    chkBoardApproved.Enabled = False
                    chkBoardApproved.Checked = False
                    dtpBoardApproved.Enabled = chkBoardApproved.Checked
                End If
            End If
        End If

        ' An enabled but unchecked approval box clears Ready To Pay, so the invoice cannot be
        ' marked ready before it is approved. This also runs when no client matched, using the
        ' controls' current state.
        If chkBoardApproved.Enabled = True Then
            If chkBoardApproved.Checked = False Then
                If chkReadyToPay.Checked = True Then
                    chkReadyToPay.Checked = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the edited cell and the first visible column's cell of the grid row onto the line
    ''' item at that index, then marks the item changed.
    ''' </summary>
    Private Sub UpdateValue(ByVal row As Integer, ByVal col As Integer)
        Dim ili As APClasses.InvoiceLineItem = Me(row)
        Dim colname As String = gvILIS.Columns(col).FieldName
        Dim firstColName As String = gvILIS.VisibleColumns(0).FieldName

        Dim firstvalue As Object = gvILIS.GetRow(row)(firstColName)
        SetLIValue(colname, ili, gvILIS.GetRow(row)(colname), row)
        SetLIValue(firstColName, ili, gvILIS.GetRow(row)(firstColName), row)
        ' Only items in state None become Updated, and only outside loading; items already in
        ' another state keep it.
        If Not bIsLoading And ili.State = ObjectStates.None Then
            ili.State = ObjectStates.Updated
        End If
    End Sub

    ''' <summary>
    ''' Maps a grid column name to a line item property, converting through the null helpers; any
    ''' exception is logged as a warning and the remaining assignment is skipped.
    ''' </summary>
    Private Sub SetLIValue(ByVal colname As String, ByVal ili As APClasses.InvoiceLineItem, ByVal value As Object, row As Integer)
        Try
            Select Case colname
                Case colCode
                    ili.VendorCode = sNull(value)
                Case colDescription
                    ili.Description = sNull(value)
                Case colLongDescription
                    ili.LongDescription = sNull(value)
                Case colExpenseGLAccount
                    ' Looks up the chosen account in arGLExpense; if no entry matches, the line
                    ' item is left unchanged.
                    For Each li As Common_Objects.ListItem In arGLExpense
                        If li.Value = value Then
                            ' An account belonging to a client other than curClientID triggers
                            ' cboClients_SelectedIndexChanged and assigns nothing.
                            If li.ClientID <> curClientID Then
                                cboClients_SelectedIndexChanged(Me, EventArgs.Empty)
                                Exit Select
                            End If

                            If Not bIsLoading Then
                                ' Outside loading, a mismatch between the combo's selected client
                                ' and the account's client shows an error and assigns nothing.
                                If DirectCast(GetComboSelectedItemTHREADSAFE(cboClients), InvoiceClient).ClientID <> li.ClientID Then
                                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, "There is a data error with this account, please re-enter.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    value = ""
                                    Exit Select
                                End If
                            End If

                            ' The account ID and the budgeted flag taken from the entry's Tag are
                            ' set before SetBoardApproval, since the approval test reads the line
                            ' items' accounts.
                            ili.ExpenseGLAccountID = CType(li.Value, Integer)
                            ili.IsBudgetedItem = bNull(DirectCast(li.Tag, Object))
                            SetBoardApproval()
                            Exit For
                        End If
                    Next
                Case colExtendedPrice
                    ili.Amount = decNull(value)
                Case colCostCenter
                    ili.CostCenterID = iNull(value)
                Case colQuantity
                    ili.Quantity = decNull(value)
                Case colUnitofMeasure
                    ili.UnitOfMeasure = sNull(value)
                Case colUnitPrice
                    ili.UnitPrice = decNull(value)
                Case col1099Item
                    ili.Is1099Item = value
                Case colAdjustment
                    ili.Adjustment = decNull(value)
                Case colWorkOrderNum
                    ili.WorkOrderNumber = sNull(value)
                Case colPostingDate
                    ili.PostingDate = dNull(value)
                Case colManualVendorCredit
                    ' Both flags receive the same value from the one cell.
                    ili.VendorCredit = bNull(value)
                    ili.ManualVendorCredit = bNull(value)
                Case colRentalAddress
                    ili.RentalOwnerID = value
                    ' Uses the first rental owner whose RelevantUnitAccountID matches and copies
                    ' its unit. If the item already has that owner's cost center it stops there.
                    ' Otherwise it copies the cost center and, when positive and present in
                    ' arCostCenter, writes it into the row's cost center cell.
                    For Each ro As RentalOwnerAP In mArRentalOwners
                        If ro.RelevantUnitAccountID = ili.RentalOwnerID Then
                            ili.RentalUnitID = ro.UnitID
                            If ili.CostCenterID = ro.CostCenterID Then Exit For
                            ili.CostCenterID = ro.CostCenterID
                            Dim ciccid As Integer = ili.CostCenterID
                            If ciccid > 0 Then
                                For Each li As Common_Objects.ListItem In arCostCenter
                                    If li.Value = ciccid Then
                                        gvILIS.GetRow(row)(colCostCenter) = li.Value
                                        Exit For
                                    End If
                                Next
                            End If
                            Exit For
                        End If
                    Next
                Case colPostingCode
                    ili.PostingCodeID = value
            End Select
        Catch ex As Exception
            _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
        End Try
    End Sub

    Private Sub SaveSwitchSetting()
        Try
            'Now write to the ini file'
            Dim inpt As New System.IO.StreamWriter(Globals.gUserSettingsPath + "invswitch.ini", False)
            ' The order flags come from the controls' Left positions; pnlClient at 10 and pnlCode
            ' at 200 gives ClientFirst=True.
            inpt.Write("ClientFirst=" & CStr((pnlClient.Left < pnlCode.Left)) & vbCrLf)
            inpt.Write("VendorFirst=" & CStr((cboVendors.Left < cboVendorCode.Left)) & vbCrLf)
            inpt.Write("ShowAllAccounts=" & chkAllAccountTypes.Checked.ToString & vbCrLf)
            inpt.Close()
            inpt.Dispose()

        Catch ex As Exception
            ' Failures whose message contains "since the data was loaded" or "another process."
            ' are dropped silently; all others are logged as warnings.
            If ex.Message.IndexOf("since the data was loaded", StringComparison.OrdinalIgnoreCase) < 0 Then
                If ex.Message.IndexOf("another process.", StringComparison.OrdinalIgnoreCase) < 0 Then
                    _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                End If
            End If

        End Try
    End Sub

    Private Sub LoadSwitchSetting()
        Dim inpt As System.IO.StreamReader

        If System.IO.File.Exists(Globals.gUserSettingsPath + "invswitch.ini") = True Then
            inpt = New System.IO.StreamReader(Globals.gUserSettingsPath + "invswitch.ini")
            Dim str As String = ""
            ' Reads until a blank line or end of file, since ReadLine returns Nothing at the end
            ' and Nothing compares equal to "" here; keys after a blank line are not read.
            Do
                str = inpt.ReadLine()
                If str <> "" Then
                    Dim spl() As String = str.Split("="c)
                    If str.StartsWith("ClientFirst=") = True Then
                        ' The click handler runs only when the stored order differs from the
                        ' current Left positions. bIsLoading is forced True around the call and
                        ' then restored to its earlier value.
                        If (bNull(spl(1)) And pnlCode.Left < pnlClient.Left) Or (Not bNull(spl(1)) And pnlClient.Left < pnlCode.Left) Then
                            Dim old As Boolean = bIsLoading
                            bIsLoading = True
                            'Must invoke this callback
                            pbClient_Click(New Object(), New EventArgs())
                            bIsLoading = old
                        End If
                    ElseIf str.StartsWith("VendorFirst=") = True Then
                        ' Same rule for the vendor pair: the handler runs only when the stored
                        ' VendorFirst value disagrees with the current cboVendors and
                        ' cboVendorCode positions.
                        If (bNull(spl(1)) And cboVendorCode.Left < cboVendors.Left) Or (Not bNull(spl(1)) And cboVendors.Left < cboVendorCode.Left) Then
                            Dim old As Boolean = bIsLoading
                            bIsLoading = True
                            'Must invoke this callback
                            pbVendorSwitch_Click(New Object(), New EventArgs())
                            bIsLoading = old
                        End If
                    ElseIf str.StartsWith("ShowAllAccounts=") = True Then
                        chkAllAccountTypes.Checked = bNull(spl(1))
                    End If
                End If

            Loop While (str <> "")
            inpt.Close()
            inpt.Dispose()
        End If
    End Sub

End Class
