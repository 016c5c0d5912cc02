' Records a client's "other deposit" as a balanced pair of general-ledger entries and can add it
' to a deposit slip and print a receipt. Picking a client by name or by code syncs both combos and
' sets mClientID. That ID then drives the loaders for accounts, bank accounts, cost centers and
' payers. On save, Deposit validates the form, gets or checks a confirmation token, posts a debit
' to the bank account and a credit to the chosen account under that token, and then finalizes the
' token. Two small per-user files keep the order of the client and code panels and the last bank
' account used for each client.
Imports System.IO
Imports AlmeVo
Imports Common_Objects
Imports CaliberData

Public Class frmOtherDeposits
    ''' <summary>
    ''' Raised by pbClient_Click while the panels swap, so the Leave handlers that fire on the focus
    ''' change skip their focus routing.
    ''' </summary>
    Private bSwitching As Boolean = False
    ''' <summary>
    ''' True while LoadSwitchSetting replays a saved panel swap, so pbClient_Click does not write
    ''' the same setting straight back to depswitch.ini.
    ''' </summary>
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' Raised by the Leave handlers while they set the partner combo's SelectedIndex; a Leave
    ''' handler entered meanwhile returns at once.
    ''' </summary>
    Private bSelecting As Boolean = False
    ''' <summary>
    ''' Client whose accounts, banks, cost centers and payers are loaded. 0 means none, and those
    ''' loaders then do nothing. The Leave handlers set it only when the chosen client's ID differs,
    ''' so each change triggers one reload.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' One ListItem per client: Value is the client ID and Tag is the bank account ID last
    ''' deposited into. It is read from and rewritten to depSettings.bin.
    ''' </summary>
    Private arLastBankAccounts As New ArrayList
    ''' <summary>
    ''' Every account row of the current client. arIncomeAccounts holds the IsIncome subset of the
    ''' same ListItem objects, so ReloadAccounts can refilter without a query.
    ''' </summary>
    Private arAllAccounts As New ArrayList
    Private arIncomeAccounts As New ArrayList
    ''' <summary>
    ''' True until the first Activated event. It also keeps both Leave handlers from moving focus
    ''' before then.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Confirmation token of the deposit being saved, 0 when none is held. It is reset only after
    ''' Deposit completes, so a retry after a failed post reuses the same token.
    ''' </summary>
    Private mTokenID As Integer = 0

    ''' <summary>
    ''' Runs its body on the first activation only. A pnlClient.Left of 4 is the client-first layout
    ''' set by pbClient_Click, so focus goes to whichever combo is first. If a client is already
    ''' selected, focus moves on to the payer.
    ''' </summary>
    Private Sub frmInvoiceEntry_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            If pnlClient.Left = 4 Then
                cboClients.Focus()
            Else
                cboCodes.Focus()
            End If
            If cboClients.SelectedItem IsNot Nothing Then
                cboFrom.Focus()
            End If
            bIsFirst = False
            Me.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' LoadSwitchSetting runs before anything takes focus, so the panels are already in the saved
    ''' order. LoadLastDepSettings fills arLastBankAccounts before any client is chosen, so
    ''' LoadBanks can preselect later. Accounts, banks, cost centers and payers load later, once a
    ''' Leave handler sets a client. Setting cboMethods to index 0 raises its change event, which
    ''' sets the check-number label.
    ''' </summary>
    Private Sub frmOtherDeposits_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = SharedObjects.Globals.Favicon
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        pbClient.Image = ImageList2.Images(0)
        pbClient.Cursor = Cursors.Hand
        LoadSwitchSetting()
        LoadClients()
        LoadReceivedFrom()
        LoadLastDepSettings()
        dpDate.EditValue = Date.Today
        cboMethods.SelectedIndex = 0
        Cursor = Cursors.Default
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Fills the name and code combos from the same rows in the same order. Both lists therefore
    ''' hold the same client IDs at the same indexes, each item with Value ClientID and Tag the
    ''' DataRow. The lists are cleared only after the query succeeds, so a failed load leaves the
    ''' earlier contents in place.
    ''' </summary>
    Private Sub LoadClients()
        Dim DS As New DataSet
        Dim sMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadAllClients"
        If Not Globals.DT.SelectFill(sSQL, "Clients", DS, sMsg) Then
            MsgBox("Clients Failed to Load." & vbCrLf & sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        cboClients.Items.Clear()
        cboCodes.Items.Clear()
        For Each dr As DataRow In DS.Tables("Clients").Rows
            ' Inactive clients are left out of both lists, so they cannot be picked for a deposit.
            If Not xNullFunctions.bNull(dr("Inactive"), , True) Then
                Dim li As New ListItem(xNullFunctions.sNull(dr("ClientName"), , True), xNullFunctions.iNull(dr("ClientID"), , True))
                Dim lc As New ListItem(xNullFunctions.sNull(dr("ClientCode"), , True), xNullFunctions.iNull(dr("ClientID"), , True))
                li.Tag = dr
                lc.Tag = dr
                cboClients.Items.Add(li)
                cboCodes.Items.Add(lc)
            End If
        Next
    End Sub

    Private Sub LoadReceivedFrom()

    End Sub

    ''' <summary>
    ''' Builds each label as "Number - Name", adding the separator only when both parts are
    ''' non-empty: "4000" and "Sales" give "4000 - Sales", while "4000" and an empty name give
    ''' "4000". All caches and the combo are cleared before the query, so a failed load leaves them
    ''' empty.
    ''' </summary>
    Private Sub LoadAccounts()
        If mClientID > 0 Then
            Dim DS As New DataSet
            Dim sMsg As String = ""
            Dim sSQL As String = ""
            sSQL = "EXEC LoadAllAccountsPlusIncome " & xNullFunctions.iNull(mClientID, 1)
            arAllAccounts.Clear()
            arIncomeAccounts.Clear()
            cboAccounts.Items.Clear()
            If Not Globals.DT.SelectFill(sSQL, "GL", DS, sMsg) Then
                MsgBox("Accounts Failed to Load." & vbCrLf & sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            For Each dr As DataRow In DS.Tables("GL").Rows
                Dim li As New ListItem(xNullFunctions.sNull(dr("AccountNumber"), , True) & IIf(xNullFunctions.sNull(dr("AccountNumber"), , True) = "" Or xNullFunctions.sNull(dr("AccountName"), , True) = "", "", " - ") & xNullFunctions.sNull(dr("AccountName"), , True), xNullFunctions.iNull(dr("AccountID"), , True))
                Dim bIsIncome As Boolean = xNullFunctions.bNull(dr("IsIncome"), , True)
                arAllAccounts.Add(li)
                If bIsIncome Then arIncomeAccounts.Add(li)
                ' The combo shows every account when chkAllAccountTypes is checked, otherwise only
                ' income accounts. Both caches are always filled, whatever the checkbox state.
                If chkAllAccountTypes.Checked Or bIsIncome Then cboAccounts.Items.Add(li)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Refills cboAccounts from the cached lists without a query. Clearing the items drops the
    ''' current account selection.
    ''' </summary>
    Private Sub ReloadAccounts()
        Dim ar As ArrayList = arIncomeAccounts
        If chkAllAccountTypes.Checked Then ar = arAllAccounts
        cboAccounts.Items.Clear()
        For Each li As ListItem In ar
            cboAccounts.Items.Add(li)
        Next
    End Sub
    ''' <summary>
    ''' Only rows with a BankID above 0 become items, with Text AccountDisplayName and Value
    ''' AccountID. Each new item is checked against arLastBankAccounts. For example, an entry with
    ''' Value 12 and Tag 305 preselects account 305 when client 12 loads.
    ''' </summary>
    Private Sub LoadBanks()
        Dim DS As New DataSet
        Dim sMsg As String = ""
        Dim li As ListItem
        Dim sSQL As String = ""
        If mClientID > 0 Then
            Dim liSelect As ListItem = Nothing
            sSQL = "EXEC LoadPaymentGLAccounts " & xNullFunctions.iNull(mClientID, 1)
            cboBanks.Items.Clear()
            cboBanks.Text = ""
            If Not Globals.DT.SelectFill(sSQL, "G", DS, sMsg) Then
                MsgBox("Bank Accounts Failed to Load." & vbCrLf & sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                ' On a load failure the bank list is left empty.
                Exit Sub
            End If
            For Each dr As DataRow In DS.Tables("G").Rows
                If xNullFunctions.iNull(dr("BankID"), , True) > 0 Then
                    li = New ListItem
                    li.Text = xNullFunctions.sNull(dr("AccountDisplayName"), , True)
                    li.Value = xNullFunctions.iNull(dr("AccountID"), , True)
                    cboBanks.Items.Add(li)
                    For Each liLast As ListItem In arLastBankAccounts
                        ' The remembered entry must belong to the current client and point at this
                        ' account. An account remembered for another client is never preselected.
                        If liLast.Value = mClientID And xNullFunctions.iNull(liLast.Tag, , True) = li.Value Then
                            liSelect = li
                            Exit For
                        End If
                    Next
                End If
            Next
            cboBanks.Enabled = True
            ' With no bank rows the combo is disabled and shows a placeholder, so IsValidated's
            ' bank check stops any deposit for this client.
            If cboBanks.Items.Count = 0 Then
                cboBanks.Enabled = False
                cboBanks.Text = "<No Bank Accounts Configured>"
            End If
            If liSelect IsNot Nothing Then cboBanks.SelectedItem = liSelect
        End If
    End Sub
    ''' <summary>
    ''' Uses the same "Number - Name" label rule as LoadAccounts. A client with no cost centers gets
    ''' a cleared, disabled combo, so the deposit posts with CostCenterID 0 unless the client forces
    ''' cost centers.
    ''' </summary>
    Private Sub LoadCostCenters()
        If mClientID > 0 Then
            Dim DS As New DataSet
            Dim sMsg As String = ""
            Dim sSQL As String = ""
            sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(mClientID, 1)
            cboCostCenters.Items.Clear()
            If Not Globals.DT.SelectFill(sSQL, "CC", DS, sMsg) Then
                MsgBox("Cost Centers Failed to Load." & vbCrLf & sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            If DS.Tables("CC").Rows.Count > 0 Then
                For Each dr As DataRow In DS.Tables("CC").Rows
                    Dim li As New ListItem(xNullFunctions.sNull(dr("CostCenterNumber"), , True) & IIf(xNullFunctions.sNull(dr("CostCenterNumber"), , True) = "" Or xNullFunctions.sNull(dr("CostCenterName"), , True) = "", "", " - ") & xNullFunctions.sNull(dr("CostCenterName"), , True), xNullFunctions.iNull(dr("CostCenterID"), , True))
                    cboCostCenters.Items.Add(li)
                Next
                cboCostCenters.Enabled = True
            Else
                cboCostCenters.SelectedIndex = -1
                cboCostCenters.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists the current client's non-deleted payers sorted by name, with Value PayerID. It is
    ''' called after a client change and after Deposit inserts a new payer. If the query fails, the
    ''' list stays empty and no message is shown.
    ''' </summary>
    Private Sub LoadPayers()
        Dim DS As New DataSet
        Dim sMsg As String = ""
        Dim sSQL As String = ""
        cboFrom.Items.Clear()
        sSQL = "SELECT PayerID, Payer FROM OtherDepositPayers WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(mClientID, 1) & " ORDER BY Payer"
        If Globals.DT.SelectFill(sSQL, "P", DS, sMsg) AndAlso DS.Tables("P") IsNot Nothing Then
            For Each dr As DataRow In DS.Tables("P").Rows
                cboFrom.Items.Add(New ListItem(xNullFunctions.sNull(dr("Payer"), , True), xNullFunctions.iNull(dr("PayerID"), , True)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only "Check" gets the "Check #:" label, and every other method shows "Ref #:". pd_PrintPage
    ''' applies the same rule to the receipt.
    ''' </summary>
    Private Sub cboMethods_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMethods.SelectedIndexChanged
        If cboMethods.SelectedItem = "Check" Then
            lblCheckNum.Text = "Check #:"
        Else
            lblCheckNum.Text = "Ref #:"
        End If
    End Sub
    ''' <summary>
    ''' When focus leaves the name combo, typed text that matches an item becomes that ListItem. The
    ''' code combo is then synced to the same client ID. If the client ID changed, mClientID is set
    ''' and the four dependent lists are reloaded. Last, focus is routed by panel order.
    ''' cboCodes_Leave holds the same logic with the roles swapped, so a change here must be made
    ''' there too.
    ''' </summary>
    Private Sub cboClients_Leave(sender As Object, e As EventArgs) Handles cboClients.Leave
        If bSelecting Then Exit Sub
        If CType(sender, SharedObjects.kwCombobox).SelectedItem IsNot Nothing Then
            Dim DS As New DataSet
            Dim sMsg As String = ""
            If sender Is cboClients Then
                ' A String SelectedItem means the user typed rather than picked. The first item
                ' whose text equals it is selected, so the ListItem casts below can work.
                If cboClients.SelectedItem IsNot Nothing AndAlso TypeOf cboClients.SelectedItem Is String Then
                    For Each li As ListItem In cboClients.Items
                        If li.ToString = cboClients.SelectedItem Then
                            cboClients.SelectedItem = li
                            Exit For
                        End If
                    Next
                End If
            ElseIf sender Is cboCodes Then
                If cboCodes.SelectedItem IsNot Nothing AndAlso TypeOf cboCodes.SelectedItem Is String Then
                    For Each li As ListItem In cboCodes.Items
                        If li.ToString = cboCodes.SelectedItem Then
                            cboCodes.SelectedItem = li
                            Exit For
                        End If
                    Next
                End If

            End If
            Dim sCustomerName As String = ""
            Dim sCustomerCode As String = ""
            If TypeOf cboClients.SelectedItem Is String Then
                sCustomerName = CType(cboClients.SelectedItem, String)
            ElseIf TypeOf cboClients.SelectedItem Is ListItem Then
                sCustomerName = cboClients.SelectedItem.ToString
            End If
            ' bSelecting stays raised only for the partner update and drops before the reload,
            ' which can open message boxes.
            bSelecting = True
            If sender Is cboClients Then
                If cboClients.SelectedItem IsNot Nothing AndAlso TypeOf cboClients.SelectedItem Is ListItem Then
                    For i As Integer = 0 To cboCodes.Items.Count - 1
                        If CType(cboCodes.Items(i), ListItem).Value = CType(cboClients.SelectedItem, ListItem).Value Then
                            cboCodes.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            Else
                If cboCodes.SelectedItem IsNot Nothing AndAlso cboCodes.SelectedItem IsNot Nothing Then
                    For i As Integer = 0 To cboClients.Items.Count - 1
                        If CType(cboClients.Items(i), ListItem).Value = CType(cboCodes.SelectedItem, ListItem).Value Then
                            cboClients.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            End If
            bSelecting = False
            Dim liCust As ListItem = Nothing
            If TypeOf cboClients.SelectedItem Is ListItem Then
                liCust = CType(cboClients.SelectedItem, ListItem)
                ' The loaders run only on an actual change. Leaving the combo twice on the same
                ' client, for example, does not query again or lose a preselected bank.
                If mClientID <> liCust.Value Then
                    mClientID = liCust.Value
                    LoadAccounts()
                    LoadBanks()
                    LoadCostCenters()
                    LoadPayers()
                End If
            End If
        End If
        ' Skipped during a panel swap and before the first activation. When the client panel is
        ' first, empty text sends focus to the code combo for lookup by code; otherwise focus goes
        ' to the payer. When the client panel is second, focus always goes to the payer.
        If bSwitching Or bIsFirst Then Exit Sub
        If pnlClient.Left < pnlCode.Left Then
            If cboClients.SelectedItem Is Nothing Then
                If cboClients.Text = "" Then
                    cboCodes.Focus()
                Else
                    cboFrom.Focus()
                End If
            ElseIf cboClients.SelectedItem Is Nothing And cboClients.Text = "" Then
                cboCodes.Focus()
            Else
                cboFrom.Focus()
            End If
        Else
            cboFrom.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of cboClients_Leave for the code combo. Its focus routing uses the reversed panel
    ''' test, so with the code panel first, empty text sends focus to the client-name combo.
    ''' </summary>
    Private Sub cboCodes_Leave(sender As Object, e As EventArgs) Handles cboCodes.Leave
        If bSelecting Then Exit Sub
        If CType(sender, SharedObjects.kwCombobox).SelectedItem IsNot Nothing Then
            Dim DS As New DataSet
            Dim sMsg As String = ""
            If sender Is cboClients Then
                If cboClients.SelectedItem IsNot Nothing AndAlso TypeOf cboClients.SelectedItem Is String Then
                    For Each li As ListItem In cboClients.Items
                        If li.ToString = cboClients.SelectedItem Then
                            cboClients.SelectedItem = li
                            Exit For
                        End If
                    Next
                End If
            ElseIf sender Is cboCodes Then
                If cboCodes.SelectedItem IsNot Nothing AndAlso TypeOf cboCodes.SelectedItem Is String Then
                    For Each li As ListItem In cboCodes.Items
                        If li.ToString = cboCodes.SelectedItem Then
                            cboCodes.SelectedItem = li
                            Exit For
                        End If
                    Next
                End If

            End If
            Dim sCustomerName As String = ""
            Dim sCustomerCode As String = ""
            If TypeOf cboClients.SelectedItem Is String Then
                sCustomerName = CType(cboClients.SelectedItem, String)
            ElseIf TypeOf cboClients.SelectedItem Is ListItem Then
                sCustomerName = cboClients.SelectedItem.ToString
            End If
            bSelecting = True
            If sender Is cboClients Then
                If cboClients.SelectedItem IsNot Nothing AndAlso cboClients.SelectedItem IsNot Nothing Then
                    For i As Integer = 0 To cboCodes.Items.Count - 1
                        If CType(cboCodes.Items(i), ListItem).Value = CType(cboClients.SelectedItem, ListItem).Value Then
                            cboCodes.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            Else
                If cboCodes.SelectedItem IsNot Nothing AndAlso TypeOf cboCodes.SelectedItem Is ListItem Then
                    For i As Integer = 0 To cboClients.Items.Count - 1
                        If CType(cboClients.Items(i), ListItem).Value = CType(cboCodes.SelectedItem, ListItem).Value Then
                            cboClients.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            End If
            bSelecting = False
            Dim liCust As ListItem = Nothing
            If TypeOf cboClients.SelectedItem Is ListItem Then
                liCust = CType(cboClients.SelectedItem, ListItem)
                If mClientID <> liCust.Value Then
                    mClientID = liCust.Value
                    LoadAccounts()
                    LoadBanks()
                    LoadCostCenters()
                    LoadPayers()
                End If
            End If
        End If

        If bSwitching Or bIsFirst Then Exit Sub
        ' The code panel is first when pnlClient sits to the right of pnlCode, which is the layout
        ' pbClient_Click sets with pnlCode.Left = 4.
        If pnlClient.Left > pnlCode.Left Then
            If cboCodes.SelectedItem Is Nothing Then
                If cboCodes.Text = "" Then
                    cboClients.Focus()
                Else
                    cboFrom.Focus()
                End If
            ElseIf cboCodes.SelectedItem Is Nothing And cboCodes.Text = "" Then
                cboClients.Focus()
            Else
                cboFrom.Focus()
            End If
        Else
            cboFrom.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Raised while cboClients_SelectedIndexChanged sets the partner combo. The nested change event
    ''' then stops after clearing dependent selections instead of echoing the selection back.
    ''' </summary>
    Private bSelectingProgramatically As Boolean = False
    ''' <summary>
    ''' Shared by both combos. Any change first clears the account, cost center and bank selections,
    ''' since they belong to the previous client, and this clearing also runs on the nested call. It
    ''' then selects the partner item with the same client ID. The dependent lists are not reloaded
    ''' here; the Leave handlers do that.
    ''' </summary>
    Private Sub cboClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClients.SelectedIndexChanged, cboCodes.SelectedIndexChanged
        If cboAccounts.SelectedItem IsNot Nothing Then cboAccounts.SelectedIndex = -1
        If cboCostCenters.SelectedItem IsNot Nothing Then cboCostCenters.SelectedIndex = -1
        If cboBanks.SelectedItem IsNot Nothing Then cboBanks.SelectedIndex = -1

        If bSelectingProgramatically Then Exit Sub
        If sender Is cboClients Then
            If cboClients.SelectedItem IsNot Nothing AndAlso TypeOf cboClients.SelectedItem Is ListItem Then
                bSelectingProgramatically = True
                For Each li As ListItem In cboCodes.Items
                    If li.Value = CType(cboClients.SelectedItem, ListItem).Value Then
                        cboCodes.SelectedItem = li
                        ' Pending window messages are pumped while bSelectingProgramatically is
                        ' still raised, so events they raise meet the guard.
                        Application.DoEvents()
                        Exit For
                    End If
                Next
                bSelectingProgramatically = False
                Exit Sub
            End If
        ElseIf sender Is cboCodes Then
            If cboCodes.SelectedItem IsNot Nothing AndAlso TypeOf cboCodes.SelectedItem Is ListItem Then
                bSelectingProgramatically = True
                For Each li As ListItem In cboClients.Items
                    If li.Value = CType(cboCodes.SelectedItem, ListItem).Value Then
                        cboClients.SelectedItem = li
                        Application.DoEvents()
                        Exit For
                    End If
                Next
                bSelectingProgramatically = False
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Swaps the two panels. The client-first layout is pnlClient at 4 and pnlCode at 280, and the
    ''' code-first layout is pnlCode at 4 and pnlClient at 85. Focus goes to whichever combo is now
    ''' first. bSwitching covers the Leave events raised by that focus change. The new order is
    ''' saved unless LoadSwitchSetting is replaying it.
    ''' </summary>
    Private Sub pbClient_Click(sender As Object, e As EventArgs) Handles pbClient.Click
        bSwitching = True
        If pnlClient.Left < pnlCode.Left Then
            pnlClient.Left = 85
            pnlCode.Left = 4
            cboCodes.Focus()
        Else
            pnlClient.Left = 4
            pnlCode.Left = 280
            cboClients.Focus()
        End If
        If Not bIsLoading Then
            SaveSwitchSetting()
        End If
        bSwitching = False
    End Sub
    ''' <summary>
    ''' Overwrites depswitch.ini with one line. The Boolean concatenates as text, giving
    ''' "ClientFirst=True" when the client panel is left of the code panel and "ClientFirst=False"
    ''' otherwise.
    ''' </summary>
    Private Sub SaveSwitchSetting()
        Dim writer As New StreamWriter(Globals.gUserSettingsPath & "depswitch.ini", False)
        writer.Write("ClientFirst=" & (pnlClient.Left < pnlCode.Left) & vbCrLf)
        writer.Close()
        writer.Dispose()
    End Sub
    ''' <summary>
    ''' Reads until ReadLine returns an empty line or end of file, since VB's = treats Nothing as
    ''' equal to "". A blank line therefore ends the read early. The swap runs only when the saved
    ''' value disagrees with the current layout. For example, "ClientFirst=False" while the client
    ''' panel is first triggers one swap to code-first.
    ''' </summary>
    Private Sub LoadSwitchSetting()
        If File.Exists(Globals.gUserSettingsPath & "depswitch.ini") Then
            Dim reader As New StreamReader(Globals.gUserSettingsPath & "depswitch.ini")
            Dim sLine As String = ""
            Do
                sLine = reader.ReadLine()
                If sLine <> "" Then
                    Dim aSets() As String = sLine.Split(CChar("="))
                    If sLine.StartsWith("ClientFirst=") Then
                        If (xNullFunctions.bNull(aSets(1), , True) And pnlCode.Left < pnlClient.Left) Or (Not xNullFunctions.bNull(aSets(1), , True) And pnlClient.Left < pnlCode.Left) Then
                            ' The previous flag is restored afterwards rather than forced to
                            ' False, in case the caller had already raised it.
                            Dim bWas As Boolean = bIsLoading
                            bIsLoading = True
                            pbClient_Click(New Object, New EventArgs)
                            bIsLoading = bWas
                        End If
                    End If
                End If
            Loop Until sLine = ""
            reader.Close()
            reader.Dispose()
        End If
    End Sub

    Private Sub cboFrom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFrom.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' DialogResult is set, closing a form shown as a dialog, only after Deposit succeeds. A failed
    ''' save leaves the entries on screen.
    ''' </summary>
    Private Sub btnDepositExit_Click(sender As Object, e As EventArgs) Handles btnDepositExit.Click
        If Deposit() Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' After a successful save, clears only the per-deposit fields. Client, bank, cost center, date
    ''' and method stay for the next entry, and the first client field gets focus with its text
    ''' selected.
    ''' </summary>
    Private Sub btnDepositNew_Click(sender As Object, e As EventArgs) Handles btnDepositNew.Click
        If Deposit() Then
            cboFrom.SelectedIndex = -1
            cboAccounts.SelectedIndex = -1
            txtCheckNum.Text = ""
            txtAmount.Text = ""
            txtMemo.Text = ""
            If pnlClient.Left < pnlCode.Left Then
                cboClients.Focus()
                cboClients.SelectAll()
            Else
                cboCodes.Focus()
                cboCodes.SelectAll()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Main save path. It returns True once the GL entries have posted, even if token finalization
    ''' or the deposit slip item then fails, because those two steps only show a message. It returns
    ''' False when validation, getting or checking the token, or posting fails.
    ''' </summary>
    Private Function Deposit() As Boolean
        Dim sMsg As String = ""
        If IsValidated() Then
            ' Runs after validation and before posting. The bank choice is therefore remembered
            ' even if the post fails, and cboBanks.SelectedItem is known to be set.
            SaveLastDepSettings()
            Dim sError As String = ""
            Dim bRevision As Boolean = False
            Dim al As New ArrayList

            Dim sFrom As String = xNullFunctions.sNull(cboFrom.Text)
            Dim bAddNewPayer As Boolean = False
            ' A String SelectedItem means the payer was typed rather than picked, so it is
            ' inserted as a new payer for this client. LoadPayers then clears and refills the
            ' list, and the loop reselects the item with the typed text, falling back to setting
            ' the text when none matches.
            If cboFrom.SelectedItem IsNot Nothing AndAlso TypeOf cboFrom.SelectedItem Is String Then bAddNewPayer = True
            If bAddNewPayer Then
                sMsg = "INSERT INTO OtherDepositPayers (Payer, ClientID) VALUES (" & xNullFunctions.sNull(cboFrom.Text, 1) & ", " & xNullFunctions.iNull(mClientID, 1) & ")"
                Globals.DT.Insert(sMsg, sError)
                LoadPayers()
                For Each liPayer As ListItem In cboFrom.Items
                    If liPayer.ToString = sFrom Then cboFrom.SelectedItem = liPayer
                Next
                If cboFrom.SelectedItem Is Nothing Then cboFrom.Text = sFrom
            End If

            Dim gl As GeneralLedgerEntry

            ' The first attempt asks for a new token; on failure it is reset to 0 and the save
            ' aborts. A non-zero token means an earlier attempt in this session did not complete.
            ' That token is looked up first, and the save is refused if the lookup reports the
            ' transaction as already written, so a retry cannot post twice.
            If mTokenID = 0 Then
                sMsg = "EXEC GetTransactionConfirmationToken"
                If Not Globals.DT.SelectScalarInteger(sMsg, mTokenID, sError) Then
                    mTokenID = 0
                    MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            Else
                sMsg = "EXEC GetTransactionConfirmationTokenFromID " & xNullFunctions.iNull(mTokenID, 1)
                Globals.DT.SelectScalarInteger(sMsg, bRevision, sError)
                If bRevision Then
                    MsgBox("This transaction has already been written to the database.", MsgBoxStyle.Exclamation, "Transaction Already Completed")
                    Return False
                End If
            End If

            ' Debit side: the bank account picked under Deposit Into. Both entries share amount,
            ' client, description, posting date, source, token and cost center, so the pair
            ' balances. With payer "County Office" and memo "Refund", for example, the description
            ' reads "Other Deposit from: County Office - Refund"; an empty memo drops the " - "
            ' part.
            gl = New GeneralLedgerEntry
            With gl
                .Debit = True
                .Amount = xNullFunctions.decNull(txtAmount.Text)
                .ClientID = mClientID
                .Description = "Other Deposit from: " & sFrom & IIf(txtMemo.Text <> "", " - " & txtMemo.Text, "")
                .PostingDate = dpDate.Value.ToShortDateString
                .Source = GeneralLedgerEntry.GLSources.OtherDeposit
                .TransactionID = mTokenID
                .AccountID = CType(cboBanks.SelectedItem, ListItem).Value
                ' CostCenterID 0 is posted when no cost center is selected. IsValidated has
                ' already rejected this for clients that force cost centers.
                If cboCostCenters.SelectedItem IsNot Nothing Then
                    .CostCenterID = CType(cboCostCenters.SelectedItem, ListItem).Value
                Else
                    .CostCenterID = 0
                End If
            End With
            al.Add(gl)
            ' Credit side: the account chosen in cboAccounts, for the same amount.
            gl = New GeneralLedgerEntry
            With gl
                .Debit = False
                .Amount = xNullFunctions.decNull(txtAmount.Text)
                .ClientID = mClientID
                .Description = "Other Deposit from: " & sFrom & IIf(txtMemo.Text <> "", " - " & txtMemo.Text, "")
                .PostingDate = dpDate.Value.ToShortDateString
                .Source = GeneralLedgerEntry.GLSources.OtherDeposit
                .TransactionID = mTokenID
                .AccountID = CType(cboAccounts.SelectedItem, ListItem).Value
                If cboCostCenters.SelectedItem IsNot Nothing Then
                    .CostCenterID = CType(cboCostCenters.SelectedItem, ListItem).Value
                Else
                    .CostCenterID = 0
                End If
            End With
            al.Add(gl)

            ' The token is finalized only after both entries post. A finalization failure is
            ' reported but does not undo the post or fail the save.
            If Globals.DT.PostGLEntries(al, sError) Then
                sMsg = "EXEC FinalizeTransactionConfirmation " & xNullFunctions.iNull(mTokenID, 1)
                If Not Globals.DT.ExecuteSQL(sMsg, sError) Then
                    MsgBox("The transaction could not be confirmed." & vbCrLf & sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If
            Else
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            ' A slip item is added only when deposit slips are enabled and the amount is positive,
            ' so zero or negative amounts skip it. The open-deposit lookup takes client, bank
            ' account, current user and the AllowMultiple setting. A result of 0 asks the user to
            ' choose a register. Cancelling that dialog leaves the ID at 0, so no item is saved.
            If Globals.gDepositSettings.UseDepositSlips And xNullFunctions.decNull(txtAmount.Text) > 0 Then
                Dim iDepositID As Integer = 0
                sMsg = "EXEC GetOpenDepositID " & xNullFunctions.iNull(mClientID, 1) & ", " & xNullFunctions.iNull(CType(cboBanks.SelectedItem, ListItem).Value, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1) & ", " & xNullFunctions.bNull(Globals.gDepositSettings.AllowMultiple, 1)
                If Globals.DT.SelectScalarInteger(sMsg, iDepositID, sError) Then
                    If iDepositID = 0 Then
                        Dim frmDep As New frmSelectOpenDepositRegister(mClientID, CType(cboBanks.SelectedItem, ListItem).Value, 0)
                        If frmDep.ShowDialog() = DialogResult.OK Then
                            iDepositID = frmDep.DepositID
                        End If
                    End If
                    If iDepositID > 0 Then
                        Dim di As New DepositItem
                        With di
                            .Amount = xNullFunctions.decNull(txtAmount.Text)
                            .CheckNumber = txtCheckNum.Text
                            .DepositID = iDepositID
                            ' The slip item links to the posted GL pair through the same
                            ' confirmation token.
                            .GLTransactionID = mTokenID
                            .Payer = cboFrom.Text
                            If Not .Save(sError) Then MsgBox("The deposit slip item could not be saved." & vbCrLf & sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

                        End With

                    End If
                End If

            End If

            ' pd is WithEvents, so pd.Print raises pd_PrintPage. That handler reads the form's
            ' controls, so printing has to happen here, before btnDepositNew clears the fields.
            If MsgBox("Do you want to print a receipt?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Print Other Deposit Receipt") = MsgBoxResult.Yes Then
                pd = New System.Drawing.Printing.PrintDocument()
                Dim dlg As PrintDialog = New System.Windows.Forms.PrintDialog()
                If (dlg.ShowDialog() = DialogResult.OK) Then
                    pd.PrinterSettings = dlg.PrinterSettings
                    pd.Print()
                End If
            End If
            ' Cleared only after everything succeeded, so the next deposit fetches a fresh token
            ' instead of checking this one.
            mTokenID = 0
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, focusing the control involved:
    ''' non-zero amount (negative amounts pass), bank, account, client, then payer, picked or typed.
    ''' After that come a per-client cost center requirement, a posting-days limit and a
    ''' closed-period check. The last two can be overridden by the user's confirmation.
    ''' </summary>
    Private Function IsValidated() As Boolean
        If xNullFunctions.decNull(txtAmount.Text) = 0 Then
            MsgBox("You must first enter a valid amount.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtAmount.Focus()
            Return False
        ElseIf cboBanks.SelectedItem Is Nothing Then
            MsgBox("You must first select a 'Deposit Into' account.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboBanks.Focus()
            Return False
        ElseIf cboAccounts.SelectedItem Is Nothing Then
            MsgBox("You must first select an 'Account'.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboAccounts.Focus()
            Return False
        ElseIf cboClients.SelectedItem Is Nothing Then
            MsgBox("You must first select a 'Client'.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboClients.Focus()
            Return False
        ElseIf cboFrom.SelectedItem Is Nothing And cboFrom.Text = "" Then
            MsgBox("You must first select an 'Received From'.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboFrom.Focus()
            Return False
        Else
            Dim iClientID As Integer = CType(cboClients.SelectedItem, ListItem).Value
            If SharedObjects.Globals.CCSettings.ForceCostCenters(iClientID) And cboCostCenters.SelectedItem Is Nothing Then
                MsgBox("The selected client requires a cost center selection for all transactions.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                cboCostCenters.Focus()
                Return False
            End If

            ' The time of day is dropped, so the posting-days limit compares calendar days against
            ' Date.Today.
            Dim userSelectedDate As Date = New Date(dpDate.Value.Year, dpDate.Value.Month, dpDate.Value.Day, 0, 0, 0)
            Dim oDV As New Validation.DateValidation(Common_Objects.Globals.gMgmtCoPostingDaysLimit)
            If Not oDV.ValidateDate(userSelectedDate, Date.Today) Then
                If MsgBox(oDV.ErrorMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                    Return False
                End If
            End If

            ' Posting into a closed general-ledger period is allowed only when ClosedPeriodMsgBox
            ' returns True for the current user. Otherwise the save is cancelled.
            If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(iClientID, AlmeVo.Enums.ClosingTypes.GeneralLedger, dpDate.Value) Then
                If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then
                    MsgBox("Transaction Canceled", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Updates the current client's entry in arLastBankAccounts, or appends one, then rewrites
    ''' depSettings.bin in full. Each line has the form "ClientID=12|BankAccountID=305". It needs
    ''' cboBanks.SelectedItem, which IsValidated guarantees before Deposit calls this.
    ''' </summary>
    Private Sub SaveLastDepSettings()
        Dim writer As New StreamWriter(Globals.gUserSettingsPath & "depSettings.bin", False)
        Dim bFoundClient As Boolean = False
        For Each li As ListItem In arLastBankAccounts
            If li.Value = mClientID Then
                li.Tag = CType(cboBanks.SelectedItem, ListItem).Value
                bFoundClient = True
            End If
            writer.Write("ClientID=" & li.Value & "|" & "BankAccountID=" & li.Tag & vbCrLf)
        Next
        If Not bFoundClient Then
            Dim liNew As New ListItem("", mClientID)
            liNew.Tag = CType(cboBanks.SelectedItem, ListItem).Value
            arLastBankAccounts.Add(liNew)
            writer.Write("ClientID=" & mClientID & "|" & "BankAccountID=" & CType(cboBanks.SelectedItem, ListItem).Value & vbCrLf)
        End If
        writer.Close()
        writer.Dispose()
    End Sub
    ''' <summary>
    ''' The key is the text before the first "=". Only "ClientID" lines are used: they split on "|"
    ''' into ID and bank parts, then on "=". For example, "ClientID=12|BankAccountID=305" becomes a
    ''' ListItem with Value 12 and Tag 305. Reading stops at the first blank line or end of file.
    ''' </summary>
    Private Sub LoadLastDepSettings()
        If File.Exists(Globals.gUserSettingsPath & "depSettings.bin") Then
            Dim reader As New StreamReader(Globals.gUserSettingsPath & "depSettings.bin")
            Dim sLine As String = ""
            ' Cleared only when the file exists. Without a file, the list keeps what it holds,
            ' which is empty at form load.
            arLastBankAccounts.Clear()
            Do
                sLine = reader.ReadLine()
                If sLine <> "" Then
                    Dim sParam As String = sLine.Substring(0, sLine.IndexOf("="))
                    Select Case sParam
                        Case "ClientID"
                            Dim aSets() As String = sLine.Split(CChar("|"))
                            Dim aID() As String = aSets(0).Split(CChar("="))
                            Dim aBankID() As String = aSets(1).Split(CChar("="))
                            Dim li As New ListItem("", xNullFunctions.iNull(aID(1)))
                            li.Tag = xNullFunctions.iNull(aBankID(1))
                            arLastBankAccounts.Add(li)
                    End Select
                End If
            Loop Until sLine = ""
            reader.Close()
            reader.Dispose()
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Refilters from the cached lists, so toggling never queries the database and always clears
    ''' the account selection.
    ''' </summary>
    Private Sub chkAllAccountTypes_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllAccountTypes.CheckedChanged
        ReloadAccounts()
    End Sub

    ''' <summary>
    ''' Only numeric text is reformatted as currency with a "$" symbol. Anything else is left as
    ''' typed for IsValidated to judge.
    ''' </summary>
    Private Sub txtAmount_Leave(sender As Object, e As EventArgs) Handles txtAmount.Leave
        If IsNumeric(txtAmount.Text) Then
            txtAmount.Text = Functions.FormatCurrency(txtAmount.Text, , , , , "$")
        End If
    End Sub

    ' PRINT RECEIPT
    Private WithEvents pd As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Draws a one-page receipt from the current control values. The title is centered across an
    ''' 850-unit width, with x = (850 - measured width) / 2; a title 450 wide, for example, starts
    ''' at 200. Fields follow at x = 100, from 50 below the title and 18 apart. The cost center line
    ''' appears only when one is selected. Both fonts are disposed at the end.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pd.PrintPage
        Dim iStart As Integer = 100
        Dim sf As New System.Drawing.Font("Courier New", 9, FontStyle.Regular)
        Dim sftitle As New System.Drawing.Font("Arial", 14, FontStyle.Bold)
        Dim iNext As Integer = 18
        e.Graphics.DrawString("O T H E R    D E P O S I T    R E C E I P T", sftitle, Brushes.Black, (850 - e.Graphics.MeasureString("O T H E R    D E P O S I T    R E C E I P T", sftitle, 850).Width) / 2, iStart)
        iStart += 50
        e.Graphics.DrawString("Date:  " & dpDate.Value, sf, Brushes.Black, 100, iStart)
        iStart += iNext
        e.Graphics.DrawString("Client:  " & cboClients.SelectedItem.ToString, sf, Brushes.Black, 100, iStart)
        iStart += iNext
        e.Graphics.DrawString("Client Code:  " & cboCodes.SelectedItem.ToString.ToUpper, sf, Brushes.Black, 100, iStart)
        iStart += iNext
        e.Graphics.DrawString("From:  " & cboFrom.Text, sf, Brushes.Black, 100, iStart)
        iStart += iNext
        e.Graphics.DrawString("Payment Method:  " & cboMethods.SelectedItem.ToString, sf, Brushes.Black, 100, iStart)
        iStart += iNext
        ' Uses the same Check/Ref rule as the on-screen label, so the receipt matches the form.
        e.Graphics.DrawString(IIf(cboMethods.SelectedItem.ToString = "Check", "Check #", "Ref #") & ":  " & txtCheckNum.Text, sf, Brushes.Black, 100, iStart)
        iStart += iNext
        e.Graphics.DrawString("Amount:  " & txtAmount.Text, sf, Brushes.Black, 100, iStart)
        iStart += iNext
        e.Graphics.DrawString("GL Account:  " & cboAccounts.SelectedItem.ToString, sf, Brushes.Black, 100, iStart)
        If cboCostCenters.SelectedIndex >= 0 Then
            iStart += iNext
            e.Graphics.DrawString("Cost Center:  " & cboCostCenters.SelectedItem.ToString, sf, Brushes.Black, 100, iStart)
        End If
        iStart += iNext
        e.Graphics.DrawString("Deposit Into:  " & cboBanks.SelectedItem.ToString, sf, Brushes.Black, 100, iStart)
        iStart += iNext
        e.Graphics.DrawString("Memo:  " & txtMemo.Text, sf, Brushes.Black, 100, iStart)
        sf.Dispose()
        sftitle.Dispose()
    End Sub

    ''' <summary>
    ''' Paints a gradient over the whole client area on each repaint, as the form's background.
    ''' </summary>
    Private Sub frmOtherDeposits_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
