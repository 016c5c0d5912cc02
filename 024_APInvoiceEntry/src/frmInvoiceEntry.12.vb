' Fills the invoice entry form's vendor-code list and payment-method combo, keeps the displayed
' invoice total current, and decides whether the invoice needs board approval.
' LoadPaymentMethodsForSelectedVendor clears cboPaymentMethods and rebuilds it from the selected
' bank account, client and payee type. For non-vendor payees it calls LoadAllPaymentMethods, which
' only appends. UpdateTotal writes the signed sum of the grid's line amounts into lblTotal, and
' RequiresBoardApproval later reads that label back, so the total must be refreshed before
' approval is judged. Every method wraps its body in the same timing pattern:
' MethodTimeLogger.Enter, a stopwatch, Fault and rethrow on error, and the elapsed time logged in
' Finally.
Imports Common_Objects
Imports ControlsLib
Imports SharedObjects
Imports APClasses
Imports CaliberDocuments
Imports StaticObjects
Imports EmailLibrary
Imports UserLibrary
Imports ReportGenUtility
Imports EventFactory
Imports Serilog
Imports DevExpress.XtraEditors
Imports LoggingService
Imports AlmeVo
Imports System.Reflection

Partial Public Class frmInvoiceEntry
    Inherits XtraForm

    Private Const _fsThemeGvHeight As Integer = 32

    Private Sub LoadVendorCodes()
        ' MethodTimeLogger receives the MethodInfo that reflection finds from the method's own
        ' name and parameter types, which are none here. If the name or signature changes, the
        ' name string and type array in all three calls must change with it, or GetMethod will not
        ' find this method.
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("LoadVendorCodes", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try

            Dim conds As DataSet = New DataSet
            Dim cmd As String = ""

            ' The list is emptied first. When either ID is not positive, the form ends up with no
            ' vendor codes rather than keeping the previous vendor's codes.
            Me.arVendorCodes.Clear()

            Dim sSQL As String = ""
            ' Codes are fetched only when both a vendor and a client are chosen, since both IDs
            ' must be greater than zero.
            If Me.curVendorID > 0 And curClientID > 0 Then
                ' The stored procedure receives the vendor ID and then the client ID as its two
                ' arguments, in that order.
                sSQL = "EXEC LoadVendorCodeClientLinks " & xNullFunctions.iNull(curVendorID, 1, True) & ", " & xNullFunctions.iNull(curClientID, 1, True)
                DT.SelectFill(sSQL, "VC", conds, cmd)

                ' Results are read from the table named "VC" in conds, the same name passed to the
                ' fill call above.
                For Each drCode As DataRow In conds.Tables("VC").Rows
                    ' Rows whose VendorCode reads as an empty string are skipped. Each remaining
                    ' row becomes one VendorCodeClientSetting built from the whole row.
                    If xNullFunctions.sNull(drCode("VendorCode"), 0, True) <> "" Then
                        Dim vcs As VendorCodeClientSetting = New VendorCodeClientSetting(drCode)
                        Me.arVendorCodes.Add(vcs)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Failures are logged against this method and rethrown, so the caller still sees the
            ' exception. The Finally block logs the elapsed time on both the success and failure
            ' paths.
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("LoadVendorCodes", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("LoadVendorCodes", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub LoadAllPaymentMethods()
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("LoadAllPaymentMethods", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim paymentMethods As New DataSet
            Dim cnt As Integer

            ' When third-party payments are enabled, that item is appended ahead of the
            ' enum-driven entries. Nothing here clears the combo, so callers must clear it first
            ' or the items land after whatever is already there.
            If mEnableThirdPartyVendorPayments Then
                Dim tp As ListItem = New ListItem("3rd Party Vendor", Enums.PaymentTypes.ThirdPartyVendor)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, tp)
            End If

            ' The loop index serves as both the position passed to AllowThisAPPaymentType and the
            ' item's Value. Each entry's value is therefore the position of its name in the enum's
            ' declaration order, not a value read from the enum.
            For cnt = 0 To System.Enum.GetNames(GetType(Enums.PaymentTypes)).Length - 1
                If (AllowThisAPPaymentType(cnt, MgmtCoAllowedAPAccounts)) Then
                    ' The display text comes from Enums.GetNameFromEnum applied to the enum
                    ' member's name.
                    Dim strPayType As String = Enums.GetNameFromEnum(System.Enum.GetNames(GetType(Enums.PaymentTypes))(cnt).Replace("PaymentTypes.", ""))
                    Dim liPayType As ListItem = New ListItem
                    liPayType.Text = strPayType
                    liPayType.Value = cnt
                    AddObjectToComboBox_THREADSAFE(cboPaymentMethods, liPayType)
                End If
            Next
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("LoadAllPaymentMethods", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("LoadAllPaymentMethods", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub LoadPaymentMethodsForSelectedVendor()
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("LoadPaymentMethodsForSelectedVendor", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Rebuilding starts from an empty combo, so every call replaces the previous choices
            ' instead of adding to them.
            cboPaymentMethods.Items.Clear()

            ' Tag2 of the selected bank item is compared with the advanced-integration bank value.
            ' Items added here and in the next two checks stay at the top of the list for every
            ' payee type.
            If cboBankGLAccounts.SelectedItem IsNot Nothing AndAlso xNullFunctions.iNull(DirectCast(cboBankGLAccounts.SelectedItem, ListItem).Tag2, 0, True) = Enums.AdvancedIntegrationBanks.DalviTec Then
                Dim mp As ListItem = New ListItem("Mutual Pay", Enums.PaymentTypes.MutualPay)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, mp)
                ' Mutual Pay is added first and preselected when the bank's Tag2 marks it as a
                ' DalviTec account. In the vendor branch this selection is replaced,
                ' because that branch sets the selection whenever any item exists.
                cboPaymentMethods.SelectedItem = mp
            End If

            If mEnableThirdPartyVendorPayments Then
                Dim tp As ListItem = New ListItem("Third Party Vendor", Enums.PaymentTypes.ThirdPartyVendor)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, tp)
            End If

            ' Central Disbursing is offered only when the selected client is flagged for it.
            If cboClients.SelectedItem IsNot Nothing AndAlso DirectCast(cboClients.SelectedItem, InvoiceClient).CentralDisbursing Then
                Dim cdpt As ListItem = New ListItem("Central Disbursing", Enums.PaymentTypes.CentralDisbursing)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, cdpt)
            End If

            If rVendor.Checked Then

                Dim curVend As APClasses.InvoiceEntry.Vendor
                curVend = cboVendors.SelectedItem
                If curVend IsNot Nothing Then

                    Dim pptt As Integer
                    Dim liPayType As ListItem
                    Dim AllAvoidFlagsTBD As New ArrayList
                    ' The part of PaymentTypesTerms before the first colon is read as a bitmask of
                    ' allowed types, from bit 7 (128) down to bit 0 (1). Each step tests and
                    ' subtracts one bit, and the bit number is the same index given to
                    ' AllowThisAPPaymentType. Example: 137 = 128 + 8 + 1 gives ACH, Credit Card
                    ' and Cash when all three are allowed.
                    pptt = xNullFunctions.iNull(curVend.PaymentTypesTerms.Split(":"c)(0), 0, True)

                    ' A set bit is subtracted even when the management company disallows that
                    ' type, so the lower bits are still tested against the right remainder.
                    If pptt >= 128 Then
                        If AllowThisAPPaymentType(7, MgmtCoAllowedAPAccounts) Then
                            liPayType = New ListItem("ACH", Enums.PaymentTypes.ACH)
                            ' Each match is inserted at index 0. Because the checks run from the
                            ' high bit down, the list ends up in ascending bit order, so 137
                            ' yields Cash, Credit Card, ACH.
                            AllAvoidFlagsTBD.Insert(0, liPayType)
                        End If
                        pptt = pptt - 128
                    End If

                    If pptt >= 64 Then
                        If AllowThisAPPaymentType(6, MgmtCoAllowedAPAccounts) Then
                            liPayType = New ListItem("Wire Transfer", Enums.PaymentTypes.WireTransfer)
                            AllAvoidFlagsTBD.Insert(0, liPayType)
                        End If
                        pptt = pptt - 64
                    End If

                    If pptt >= 32 Then
                        If AllowThisAPPaymentType(5, MgmtCoAllowedAPAccounts) Then
                            liPayType = New ListItem("Paypal", Enums.PaymentTypes.Paypal)
                            AllAvoidFlagsTBD.Insert(0, liPayType)
                        End If

                        pptt = pptt - 32
                    End If

                    If pptt >= 16 Then
                        If AllowThisAPPaymentType(4, MgmtCoAllowedAPAccounts) Then
                            liPayType = New ListItem("Cashier's Check", Enums.PaymentTypes.CashiersCheck)
                            AllAvoidFlagsTBD.Insert(0, liPayType)
                        End If
                        pptt = pptt - 16
                    End If

                    If pptt >= 8 Then
                        If AllowThisAPPaymentType(3, MgmtCoAllowedAPAccounts) Then
                            liPayType = New ListItem("Credit Card", Enums.PaymentTypes.CreditCard)
                            AllAvoidFlagsTBD.Insert(0, liPayType)
                        End If
                        pptt = pptt - 8
                    End If

                    If pptt >= 4 Then
                        If AllowThisAPPaymentType(2, MgmtCoAllowedAPAccounts) Then
                            liPayType = New ListItem("Money Order", Enums.PaymentTypes.MoneyOrder)
                            AllAvoidFlagsTBD.Insert(0, liPayType)
                        End If
                        pptt = pptt - 4
                    End If

                    If pptt >= 2 Then
                        If AllowThisAPPaymentType(1, MgmtCoAllowedAPAccounts) Then
                            liPayType = New ListItem("Check", Enums.PaymentTypes.Check)
                            AllAvoidFlagsTBD.Insert(0, liPayType)
                        End If
                        pptt = pptt - 2
                    End If

                    If pptt >= 1 Then
                        If AllowThisAPPaymentType(0, MgmtCoAllowedAPAccounts) Then
                            liPayType = New ListItem("Cash", Enums.PaymentTypes.Cash)
                            AllAvoidFlagsTBD.Insert(0, liPayType)
                        End If
                    End If

                    ' When no masked type survives the filter, because the mask is 0 or every set
                    ' type is disallowed, Check is offered so the vendor list never holds only the
                    ' fixed entries.
                    If AllAvoidFlagsTBD.Count = 0 Then
                        liPayType = New ListItem("Check", Enums.PaymentTypes.Check)
                        AllAvoidFlagsTBD.Add(liPayType)
                    End If

                    ' TBD, Manual Check and On-line are appended after the masked types for every
                    ' vendor.
                    liPayType = New ListItem("TBD", Enums.PaymentTypes.TBD)
                    AllAvoidFlagsTBD.Add(liPayType)
                    liPayType = New ListItem("Manual Check", Enums.PaymentTypes.ManualCheck)
                    AllAvoidFlagsTBD.Add(liPayType)
                    liPayType = New ListItem("On-line", Enums.PaymentTypes.Online)
                    AllAvoidFlagsTBD.Add(liPayType)

                    ' Veltalix and Avid depend only on the management company's allowed types, not
                    ' on the vendor's mask.
                    If AllowThisAPPaymentType(Enums.PaymentTypes.Veltalix, MgmtCoAllowedAPAccounts) Then
                        liPayType = New ListItem("Veltalix", Enums.PaymentTypes.Veltalix)
                        AllAvoidFlagsTBD.Add(liPayType)
                    End If

                    If AllowThisAPPaymentType(Enums.PaymentTypes.Avid, MgmtCoAllowedAPAccounts) Then
                        liPayType = New ListItem("Avid", Enums.PaymentTypes.Avid)
                        AllAvoidFlagsTBD.Add(liPayType)
                    End If

                    ' whichToSelect takes the first item whose Value equals 2. An item valued
                    ' MutualPay overrides that pick whenever one is met.
                    Dim whichToSelect = -1

                    For i = 0 To AllAvoidFlagsTBD.Count - 1

                        ' Items go into the combo in list order, after any bank, third-party or
                        ' central-disbursing entries added above.
                        AddObjectToComboBox_THREADSAFE(cboPaymentMethods, AllAvoidFlagsTBD(i))

                        If DirectCast(AllAvoidFlagsTBD(i), ListItem).Value = 2 And whichToSelect = -1 Then
                            whichToSelect = i
                        End If

                        If DirectCast(AllAvoidFlagsTBD(i), ListItem).Value = Enums.PaymentTypes.MutualPay Then
                            whichToSelect = i
                        End If
                    Next

                    If whichToSelect >= 0 Then
                        cboPaymentMethods.SelectedItem = AllAvoidFlagsTBD(whichToSelect)
                    ElseIf cboPaymentMethods.Items.Count > 0 Then
                        ' With no preferred item, the first combo entry is chosen, which may be
                        ' one of the entries added before the vendor list.
                        cboPaymentMethods.SelectedIndex = 0
                    End If
                End If

            ElseIf rdoOtherPayee.Checked Then
                ' Other payees get every allowed type from LoadAllPaymentMethods, appended after
                ' the entries already added above, followed by the three fixed entries.
                LoadAllPaymentMethods()
                Dim liPayType As ListItem
                liPayType = New ListItem("TBD", Enums.PaymentTypes.TBD)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, liPayType)

                liPayType = New ListItem("Manual Check", Enums.PaymentTypes.ManualCheck)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, liPayType)

                liPayType = New ListItem("On-line", Enums.PaymentTypes.Online)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, liPayType)

                ' When the bank matches, a Mutual Pay item is appended at the end and made the
                ' selection.
                If cboBankGLAccounts.SelectedItem IsNot Nothing AndAlso xNullFunctions.iNull(DirectCast(cboBankGLAccounts.SelectedItem, ListItem).Tag2, 0, True) = Enums.AdvancedIntegrationBanks.DalviTec Then
                    Dim mp As ListItem = New ListItem("Mutual Pay", Enums.PaymentTypes.MutualPay)
                    AddObjectToComboBox_THREADSAFE(cboPaymentMethods, mp)
                    cboPaymentMethods.SelectedItem = mp
                End If


            ElseIf rEmployee.Checked Then
                LoadAllPaymentMethods()
                Dim liPayType As ListItem
                ' Employee payees get Manual Check and On-line with Values -1 and -2, not the enum
                ' values used for vendors and other payees. Code that reads the selection
                ' therefore sees different numbers for the same text.
                liPayType = New ListItem("Manual Check", -1)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, liPayType)

                liPayType = New ListItem("On-line", -2)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, liPayType)

                If cboBankGLAccounts.SelectedItem IsNot Nothing AndAlso xNullFunctions.iNull(DirectCast(cboBankGLAccounts.SelectedItem, ListItem).Tag2, 0, True) = Enums.AdvancedIntegrationBanks.DalviTec Then
                    Dim mp As ListItem = New ListItem("Mutual Pay", Enums.PaymentTypes.MutualPay)
                    AddObjectToComboBox_THREADSAFE(cboPaymentMethods, mp)
                    cboPaymentMethods.SelectedItem = mp
                End If

            ElseIf rdoHomeowner.Checked Then
                LoadAllPaymentMethods()
                Dim liPayType As ListItem

                ' Homeowners receive the same list as employees, including the -1 and -2 values.
                liPayType = New ListItem("Manual Check", -1)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, liPayType)

                liPayType = New ListItem("On-line", -2)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, liPayType)

                If cboBankGLAccounts.SelectedItem IsNot Nothing AndAlso xNullFunctions.iNull(DirectCast(cboBankGLAccounts.SelectedItem, ListItem).Tag2, 0, True) = Enums.AdvancedIntegrationBanks.DalviTec Then
                    Dim mp As ListItem = New ListItem("Mutual Pay", Enums.PaymentTypes.MutualPay)
                    AddObjectToComboBox_THREADSAFE(cboPaymentMethods, mp)
                    cboPaymentMethods.SelectedItem = mp
                End If

            End If

            ' If no branch picked an item, for example because no vendor is selected or no payee
            ' option is checked, the first entry is chosen when any exist.
            If cboPaymentMethods.SelectedItem Is Nothing Then
                If cboPaymentMethods.Items.Count > 0 Then
                    cboPaymentMethods.SelectedIndex = 0
                End If
            End If

            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("LoadPaymentMethodsForSelectedVendor", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("LoadPaymentMethodsForSelectedVendor", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Function GetColumn(ByVal li As ListItem) As DevExpress.XtraGrid.Columns.GridColumn
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("GetColumn", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(ListItem)}, Nothing), "AP.New Invoice Entry", New Object() {li}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim dxc As DevExpress.XtraGrid.Columns.GridColumn
            ' Columns are matched by Name against the text of li.Tag, and the first match is
            ' returned.
            For Each dxc In Me.gvILIS.Columns
                If dxc.Name = li.Tag.ToString Then
                    Return dxc
                End If
            Next

            ' This point is reached only when no column matches, and the method returns Nothing. A
            ' Tag of Nothing makes ToString throw, which is logged and rethrown.
            FsThemeFix()
            Return Nothing
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("GetColumn", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(ListItem)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("GetColumn", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(ListItem)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    Private Sub UpdateTotal()
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("UpdateTotal", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.New Invoice Entry", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Errors from the summing, the label layout or SetBoardApproval are caught by the
            ' inner handler and dropped. They never reach the fault logging below; only FsThemeFix
            ' failures do.
            Try
                ' The total is rebuilt from zero on each call, so it reflects the grid's current
                ' rows.
                Me.ExtendedTotal = 0
                For i = 0 To Me.gvILIS.RowCount - 1
                    Try
                        If Me.gvILIS.GetRow(i) IsNot Nothing Then
                            ' Rows flagged Vendor Credit subtract their Amount and all others add
                            ' it. For amounts 100, 40 (credit) and 25, the total is 100 - 40 + 25
                            ' = 85. Values are read by column name from the row object that GetRow
                            ' returns.
                            If xNullFunctions.bNull(Me.gvILIS.GetRow(i)("Vendor Credit"), 0, True) Then
                                Me.ExtendedTotal -= xNullFunctions.decNull(Me.gvILIS.GetRow(i)("Amount"), 0, True)
                            Else
                                Me.ExtendedTotal += xNullFunctions.decNull(Me.gvILIS.GetRow(i)("Amount"), 0, True)
                            End If
                        End If
                    Catch ex As Exception
                        ' A row that fails to read is logged as a warning and left out of the
                        ' total, and the loop continues.
                        _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                    End Try
                Next

                ' lblTotal keeps the formatted currency text, which RequiresBoardApproval later
                ' reads back as its total.
                lblTotal.Text = FormatCurrency(Me.ExtendedTotal)
                ' The amount label is right-aligned to the grid's right edge, and the caption is
                ' placed just to its left.
                lblTotal.Left = dgILIS.Right - lblTotal.Width
                lblTotalLabel.Left = lblTotal.Left - lblTotalLabel.Width

                'Check if this extended total is greater than Board Approval:
                SetBoardApproval()
            Catch ex As Exception
            End Try
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("UpdateTotal", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("UpdateTotal", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when all of these hold: def marks the workflow as board approved, the
    ''' payment is eligible (total at or above the threshold and not an online or manual method),
    ''' and the options either cover all accounts or a listed account is involved. def is passed
    ''' ByRef but is only read.
    ''' </summary>
    Private Function RequiresBoardApproval(ByRef def As PaymentWorkflowDefinition) As Boolean
        MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("RequiresBoardApproval", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(PaymentWorkflowDefinition).MakeByRefType()}, Nothing), "AP.New Invoice Entry", New Object() {def}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim bRequiresBoardApproval As Boolean = False

            'Check the state of the invoice and if over threshold.
            If def.BoardApproved Then
                Dim options = def.BoardAdvOptions
                Dim okToPay = True
                bRequiresBoardApproval = True

                ' The total comes from lblTotal.Text, so UpdateTotal must have run first. Example:
                ' with a threshold of 5000, a total of 7500 paid by check keeps okToPay True; a
                ' total of 3000, or any online or manual method, sets it False.
                If xNullFunctions.decNull(Me.lblTotal.Text, 0, True) < options.Threshold Or IsOnlineOrManualPaymentMethod() Then okToPay = False

                ' With AllAccounts set, the result simply equals okToPay.
                If okToPay = False And options.AllAccounts = True Then bRequiresBoardApproval = False

                'elseif this is not all accounts, we need to check if the account is in the list, and if the payment type is in the allowed types
                If options.AllAccounts = False And bRequiresBoardApproval = True Then
                    ' For a restricted account list, the flag is reset and raised again only when
                    ' okToPay holds and a listed account is involved.
                    bRequiresBoardApproval = False

                    'First check the account against the bank account
                    If cboBankGLAccounts.SelectedItem IsNot Nothing Then
                        ' The bank item's Value is looked up in SelectedAccounts first.
                        Dim li As ListItem = DirectCast(cboBankGLAccounts.SelectedItem, ListItem)
                        If options.SelectedAccounts.Contains(li.Value) Then
                            If okToPay = True Then
                                bRequiresBoardApproval = True
                            End If
                        End If
                    End If

                    'if bankaccount not selectable, or not in list, then check line items
                    If bRequiresBoardApproval = False Then
                        ' Otherwise each line item's expense GL account is checked, and the first
                        ' listed one ends the loop. The result is True when okToPay holds and
                        ' False when it does not.
                        For Each ili As InvoiceLineItem In curInvoice.LineItems
                            If options.SelectedAccounts.Contains(ili.ExpenseGLAccountID) Then
                                'Check to see if the account is in the list of accounts and if it is, then from the payment types
                                If okToPay = False Then
                                    Exit For
                                Else
                                    bRequiresBoardApproval = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If

            End If

            ' The override picture is shown only when the workflow allows overrides and approval
            ' is not required. Without that permission, its visibility is left as it was.
            If def.AllowBoardApprovedOverride Then
                If bRequiresBoardApproval = True Then
                    pbBoardOverride.Visible = False
                Else
                    pbBoardOverride.Visible = True
                End If
            End If

            FsThemeFix()
            ' The flag is returned after the override visibility is set, so one call both updates
            ' the picture and gives the caller the answer.
            Return bRequiresBoardApproval
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("RequiresBoardApproval", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(PaymentWorkflowDefinition).MakeByRefType()}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("RequiresBoardApproval", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(PaymentWorkflowDefinition).MakeByRefType()}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

End Class
