' Lays out the deposit entry form's data-entry strip and handles saving, loading and totalling the
' pending batch. ConfigureDataEntryArea hides controls the settings do not list, then flows the
' listed ones left to right in the settings' order, wrapping to new rows and assigning tab order
' and initial focus. It runs on every resize and after a GL account is chosen. Choosing an account
' reloads the client's lists only when the client changes. Opening a file appends to or replaces
' deTable and pendingDeposits, rebuilds the grid, and BatchTotal then re-sums the posted rows.
' Every method logs entry, faults and elapsed time under the same category and rethrows errors.
Imports System.Reflection
Imports Caliber.Application.DataImport
Imports Caliber.Business
Imports Caliber.Global
Imports CaliberData
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo

Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region ""

    ''' <summary>
    ''' Works like text flow: each shown control goes at the current x and row, and x then advances
    ''' by its width plus 6. If a control would cross the right margin, x resets to 11 and the row
    ''' moves down 43 pixels. For example, with a form width of 800 the margin is 778. A 200-wide
    ''' combo at x 9 puts its label at (9,35) and the combo at (11,51), and x becomes 215.
    ''' </summary>
    Private Sub ConfigureDataEntryArea()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Resize can be raised before the form has a top-level control, so layout is skipped
            ' until then.
            If Me.TopLevelControl Is Nothing Then
                Exit Sub
            End If

            ' The first row starts at x 9, but wrapped rows start at 11, so the first column of
            ' later rows sits 2 pixels to the right.
            Dim dataEntryStartingPoint As Int32 = 9
            Dim dataEntryStartingLine As Int32 = 35
            ' Keeps 22 pixels free on the right before a control is wrapped to the next row.
            Dim lineRightMargin As Int32 = Me.Width - 22
            Dim tabControlID As Int32 = 1
            ' Focus targets are cleared so they only reflect controls made visible in this pass.
            FirstControl = Nothing
            deFirstTextBox = Nothing
            If mDESettings Is Nothing Then
                mDESettings = New Common_Objects.DepositEntrySettings()
            End If
            ' The deposit slip default can stay true only while deposit slips are turned on
            ' globally.
            mDESettings.AddToDepositSlip = mDESettings.AddToDepositSlip And gDepositSettings.UseDepositSlips

            'hide all data entry controls
            For Each ctrFound As Control In SplitContainerControl2.Panel1.Controls
                ' Only editor and label types are considered, and the two labels that show the
                ' current selection and entry type are never hidden here.
                If (TypeOf ctrFound Is TextBox Or TypeOf ctrFound Is Label Or TypeOf ctrFound Is LabelControl Or TypeOf ctrFound Is TextEdit Or TypeOf ctrFound Is ComboBox Or TypeOf ctrFound Is DateTimePicker) And ctrFound.Name <> "lblSelection" And ctrFound.Name <> "lblEntryType" Then
                    ' The setting name is the control name with these prefixes removed, e.g.
                    ' "txtAmount" becomes "Amount" and "cboCostCenter" becomes "CostCenter". Every
                    ' occurrence of each substring is removed, not just a leading one. Listed
                    ' controls are left for the loop below to place and show.
                    If Not mDESettings.ControlsList.Contains(ctrFound.Name.Replace("txt", "").Replace("lbl", "").Replace("cbo", "").Replace("dp", "")) Then
                        ctrFound.Visible = False
                    End If
                End If
            Next

            'show the data entry controls in the order specified within the DepositEntry Settings
            For Each ctrlName As String In mDESettings.ControlsList
                ' The order of ControlsList sets both screen order and tab order, and names that
                ' match no case are skipped.
                Select Case ctrlName
                    Case "TransactionAccount", "PostingCode", "CostCenter", "DebitGLAccount"
                        Dim tmpLabel As LabelControl = CType(SplitContainerControl2.Panel1.Controls("lbl" & ctrlName), LabelControl)
                        Dim tmpCombo As ComboBox = CType(SplitContainerControl2.Panel1.Controls("cbo" & ctrlName), ComboBox)
                        ' TransactionAccount shows only in AR mode, and stays shown unless it has
                        ' exactly one item and HideTAcct is set. PostingCode shows only in AR
                        ' mode, unless HidePC and bOnePaymentPC are both true. CostCenter shows in
                        ' either mode unless it has at most one item and HideCC is set.
                        ' DebitGLAccount shows only in GL mode. VB And/Or evaluate every operand.
                        If (ctrlName = "TransactionAccount" _
                             And (cboTransactionAccount.Items.Count <> 1 Or mDESettings.HideTAcct = False) _
                             And tsbARDeposits.Down) _
                             Or (ctrlName = "PostingCode" _
                             And Not (mDESettings.HidePC And bOnePaymentPC) _
                             And tsbARDeposits.Down) _
                             Or (ctrlName = "CostCenter" _
                             And (cboCostCenter.Items.Count > 1 Or Not mDESettings.HideCC)) _
                             Or (ctrlName = "DebitGLAccount" And tsbGLDeposits.Down) Then

                            ' The first control actually shown becomes the fallback focus target.
                            If FirstControl Is Nothing Then
                                FirstControl = tmpCombo
                            End If
                            If dataEntryStartingPoint + tmpCombo.Width > lineRightMargin Then
                                dataEntryStartingPoint = 11
                                dataEntryStartingLine += 43
                            End If
                            ' Each label sits at the row's top-left, with its editor 2 pixels
                            ' right and 16 pixels below. The 43-pixel row step leaves room for
                            ' both.
                            tmpLabel.Location = New Point(dataEntryStartingPoint, dataEntryStartingLine)
                            tmpCombo.Location = New Point(dataEntryStartingPoint + 2, dataEntryStartingLine + 16)
                            dataEntryStartingPoint += tmpCombo.Width + 6
                            tmpLabel.Visible = True
                            tmpCombo.Visible = True
                            ' Tab order follows placement order, starting at 1.
                            tmpCombo.TabIndex = tabControlID
                            tabControlID += 1
                        Else
                            ' Hidden combos neither advance x nor take a tab index, so the
                            ' controls after them close the gap.
                            tmpLabel.Visible = False
                            tmpCombo.Visible = False
                        End If
                    ' Text fields have no visibility condition and are always shown when listed.
                    Case "RefNumber", "Amount", "Description"
                        Dim tmpLabel As LabelControl = CType(SplitContainerControl2.Panel1.Controls("lbl" & ctrlName), LabelControl)
                        Dim tmpTextBox As TextEdit = CType(SplitContainerControl2.Panel1.Controls("txt" & ctrlName), TextEdit)
                        ' Records the first text field in list order, which AdvanceFocus uses
                        ' below.
                        If deFirstTextBox Is Nothing Then
                            deFirstTextBox = tmpTextBox
                        End If
                        If FirstControl Is Nothing Then
                            FirstControl = tmpTextBox
                        End If
                        If dataEntryStartingPoint + tmpTextBox.Width > lineRightMargin Then
                            dataEntryStartingPoint = 11
                            dataEntryStartingLine += 43
                        End If
                        tmpLabel.Location = New Point(dataEntryStartingPoint, dataEntryStartingLine)
                        tmpTextBox.Location = New Point(dataEntryStartingPoint + 2, dataEntryStartingLine + 16)
                        dataEntryStartingPoint += tmpTextBox.Width + 6
                        tmpLabel.Visible = True
                        tmpTextBox.Visible = True
                        tmpTextBox.TabIndex = tabControlID
                        tabControlID += 1
                    Case "PostingDate"
                        If FirstControl Is Nothing Then
                            FirstControl = dpPostingDate
                        End If
                        If dataEntryStartingPoint + dpPostingDate.Width > lineRightMargin Then
                            dataEntryStartingPoint = 11
                            dataEntryStartingLine += 43
                        End If
                        lblPostingDate.Location = New Point(dataEntryStartingPoint, dataEntryStartingLine)
                        dpPostingDate.Location = New Point(dataEntryStartingPoint + 2, dataEntryStartingLine + 16)
                        dataEntryStartingPoint += dpPostingDate.Width + 6
                        lblPostingDate.Visible = True
                        dpPostingDate.Visible = True
                        dpPostingDate.TabIndex = tabControlID
                        tabControlID += 1

                    ' The check box has no label, so it is dropped 18 pixels instead of 16 to line
                    ' up with the editors beside it.
                    Case "AddToDepositSlip"
                        If gDepositSettings.UseDepositSlips Then
                            If FirstControl Is Nothing Then
                                FirstControl = chkAddToDepositSlip
                            End If
                            If dataEntryStartingPoint + chkAddToDepositSlip.Width > lineRightMargin Then
                                dataEntryStartingPoint = 11
                                dataEntryStartingLine += 43
                            End If
                            chkAddToDepositSlip.Location = New Point(dataEntryStartingPoint + 2, dataEntryStartingLine + 18)
                            dataEntryStartingPoint += chkAddToDepositSlip.Width + 6
                            chkAddToDepositSlip.Visible = True
                            chkAddToDepositSlip.TabIndex = tabControlID
                            tabControlID += 1
                            ' The checked state is reset from the settings on every layout pass,
                            ' including each resize.
                            chkAddToDepositSlip.Checked = mDESettings.AddToDepositSlip
                        Else
                            ' When deposit slips are not used, the box is hidden and forced
                            ' unchecked.
                            chkAddToDepositSlip.Visible = False
                            chkAddToDepositSlip.Checked = False
                        End If
                End Select
            Next

            ' The Enter button takes the tab index after the last placed control.
            btnEnter.TabIndex = tabControlID
            SplitContainerControl2.Panel1.Refresh()
            SplitContainerControl2.Panel1.Focus()

            ' With AdvanceFocus set, the first text field wins even if a combo comes earlier. For
            ' example, with the order PostingCode, Amount, focus goes to Amount rather than the
            ' PostingCode combo.
            If deFirstTextBox IsNot Nothing And mDESettings.AdvanceFocus Then
                deFirstTextBox.Focus()
            Else
                If FirstControl IsNot Nothing Then
                    FirstControl.Focus()
                End If
            End If
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack trace after the
            ' fault is logged.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The right margin derives from Width, so any size change reflows the whole strip.
    ''' </summary>
    Private Sub frmDepositEntry_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ConfigureDataEntryArea()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' One handler is shared by the three text fields and the check box. Enter submits the entry
    ''' through btnEnter, and Handled = True stops the key from being processed further by the
    ''' control.
    ''' </summary>
    Private Sub txtAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAmount.KeyPress, chkAddToDepositSlip.KeyPress, txtRefNumber.KeyPress, txtDescription.KeyPress
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If e.KeyChar = CType(ChrW(Keys.Enter), Char) Then
                btnEnter.PerformClick()
                e.Handled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    Private Sub uSGL_AccountSelected(dgr As DataRow) Handles uSGL.AccountSelected
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {dgr}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'reset the test to the last item selected.
            Dim tID As Int32
            ' Choosing an account always starts a new entry rather than editing an existing one.
            curEntryMode = EntryModes.[New]
            SelectedGLAccount = dgr
            ' The selection label reads "client, number - name", and the number and dash are
            ' omitted when the number is blank. For example, client ClientA with account 1000
            ' named Cash shows "ClientA, 1000 - Cash".
            lblSelection.Text = xNullFunctions.sNull(uSGL.cboClients.Text, 0, True) & ", " &
                IIf(xNullFunctions.sNull(SelectedGLAccount.Item("AccountNumber"), 0, True) <> "", xNullFunctions.sNull(SelectedGLAccount.Item("AccountNumber"), 0, True) & " - ", "") &
                xNullFunctions.sNull(SelectedGLAccount.Item("AccountName"), 0, True)
            ' A null ClientID becomes 0.
            tID = xNullFunctions.iNull(SelectedGLAccount.Item("ClientID"), 0, True)
            ' Debit accounts and cost centers are reloaded only when the client changes. For the
            ' same client, the existing cost center list is just reset to its first item, or
            ' cleared when it is empty.
            If tID <> prevClientID Then
                prevClientID = tID
                LoadDebitAccounts(tID)
                LoadCostCenters(tID)
            Else
                If cboCostCenter.Items.Count > 0 Then
                    cboCostCenter.SelectedIndex = 0
                    cboCostCenter.Text = CType(cboCostCenter.Items(0), Common_Objects.ListItem).Text
                Else
                    cboCostCenter.SelectedIndex = -1
                    cboCostCenter.Text = ""
                End If
            End If
            ' Layout runs after the lists are loaded, because whether the TransactionAccount and
            ' CostCenter combos show depends on their item counts.
            ConfigureDataEntryArea()

            ' Reference and amount are cleared for the new entry, while posting code, cost center
            ' and date keep their values.
            txtRefNumber.Text = ""
            txtAmount.Text = ""

            ' In AR mode the description can default to the chosen posting code's line item
            ' description.
            If mDESettings.UsePCDescription And (cboPostingCode.SelectedItem IsNot Nothing) And tsbARDeposits.Down Then
                txtDescription.Text = CType(cboPostingCode.SelectedItem, CaliberData.PostingCode).LineItemDescription
            Else
                txtDescription.Text = ""
            End If

            chkAddToDepositSlip.Checked = mDESettings.AddToDepositSlip
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    Private Sub tsbSaveFile_Click(sender As Object, e As EventArgs) Handles tsbSaveFile.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Saving needs at least one batch row, and nothing is written if the dialog is
            ' cancelled.
            If deTable.Rows.Count > 0 Then
                If sfd.ShowDialog() = DialogResult.OK Then
                    pendingDeposits.Save(sfd.FileName, deTable)
                End If
            Else
                MsgBox("There are no records in the Pending Batch area to save.",
                    MsgBoxStyle.Exclamation, "No Batch Records")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    Private Sub tsbOpenFile_Click(sender As Object, e As EventArgs) Handles tsbOpenFile.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Defaults to No, which means replace, so an empty batch is replaced by the loaded
            ' file without prompting.
            Dim append As MsgBoxResult = MsgBoxResult.No
            Dim tPD As PendingDepositsCollection
            If ofd.ShowDialog() = DialogResult.OK Then
                If deTable.Rows.Count > 0 Then
                    append = MsgBox("There are pending batch entries. Do you want to append records to the existing batch entries or replace the existing batch entries?" & vbNewLine & vbNewLine &
                             "Click 'Yes' to append, 'No' to replace, or 'Cancel' to cancel this operation.",
                             CType(MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, MsgBoxStyle), "Append or Replace Batch Entries")
                    ' Cancel leaves the batch untouched. The Finally block still logs the timing.
                    If append = MsgBoxResult.Cancel Then Exit Sub
                End If

                ' The file is loaded into a separate collection first, so the current batch is
                ' unchanged until a branch below applies it.
                tPD = New PendingDepositsCollection
                tPD.Load(ofd.FileName)

                Select Case append
                    Case MsgBoxResult.Yes
                        ' Appending adds the loaded deposit objects to the existing collection and
                        ' also copies their table rows into deTable, keeping both in step.
                        For Each dep In tPD.PendingDeposits
                            pendingDeposits.Add(dep)
                        Next

                        For Each dgr As DataRow In tPD.Table.Rows
                            Dim nr As DataRow = deTable.NewRow()
                            ' Columns are copied by name, and only when the file's table has them.
                            ' Any column missing from the file keeps deTable's default for the new
                            ' row.
                            If dgr.Table.Columns.Contains("Post") Then nr("Post") = dgr("Post")
                            If dgr.Table.Columns.Contains("TransactionAccount") Then nr("TransactionAccount") = dgr("TransactionAccount")
                            If dgr.Table.Columns.Contains("PostingCode") Then nr("PostingCode") = dgr("PostingCode")
                            If dgr.Table.Columns.Contains("CostCenter") Then nr("CostCenter") = dgr("CostCenter")
                            If dgr.Table.Columns.Contains("PostingDate") Then nr("PostingDate") = dgr("PostingDate")
                            If dgr.Table.Columns.Contains("RefNumber") Then nr("RefNumber") = dgr("RefNumber")
                            If dgr.Table.Columns.Contains("Amount") Then nr("Amount") = dgr("Amount")
                            If dgr.Table.Columns.Contains("Description") Then nr("Description") = dgr("Description")
                            If dgr.Table.Columns.Contains("DepositSlip") Then nr("DepositSlip") = dgr("DepositSlip")
                            If dgr.Table.Columns.Contains("Client") Then nr("Client") = dgr("Client")
                            If dgr.Table.Columns.Contains("Owner") Then nr("Owner") = dgr("Owner")
                            If dgr.Table.Columns.Contains("Address") Then nr("Address") = dgr("Address")
                            If dgr.Table.Columns.Contains("AccountNumber") Then nr("AccountNumber") = dgr("AccountNumber")
                            If dgr.Table.Columns.Contains("DebitGLAccount") Then nr("DebitGLAccount") = dgr("DebitGLAccount")
                            If dgr.Table.Columns.Contains("CreditGLAccount") Then nr("CreditGLAccount") = dgr("CreditGLAccount")
                            If dgr.Table.Columns.Contains("ClientID") Then nr("ClientID") = dgr("ClientID")
                            If dgr.Table.Columns.Contains("ContactID") Then nr("ContactID") = dgr("ContactID")
                            If dgr.Table.Columns.Contains("DepositType") Then nr("DepositType") = dgr("DepositType")
                            If dgr.Table.Columns.Contains("TAcctID") Then nr("TAcctID") = dgr("TAcctID")
                            If dgr.Table.Columns.Contains("PostingCodeID") Then nr("PostingCodeID") = dgr("PostingCodeID")
                            If dgr.Table.Columns.Contains("CostCenterID") Then nr("CostCenterID") = dgr("CostCenterID")
                            If dgr.Table.Columns.Contains("DebitGLAccountID") Then nr("DebitGLAccountID") = dgr("DebitGLAccountID")
                            If dgr.Table.Columns.Contains("CreditGLAccountID") Then nr("CreditGLAccountID") = dgr("CreditGLAccountID")
                            If dgr.Table.Columns.Contains("UnitAccountID") Then nr("UnitAccountID") = dgr("UnitAccountID")
                            If dgr.Table.Columns.Contains("GUID") Then nr("GUID") = dgr("GUID")
                            deTable.Rows.Add(nr)
                            ' AcceptChanges after each add marks the imported rows as unchanged.
                            deTable.AcceptChanges()
                        Next

                        ' Rebuilds the grid over the enlarged deTable.
                        ConstructDepositEntryTable()
                    Case MsgBoxResult.No
                        ' Replacing swaps in the loaded collection and makes its table the working
                        ' deTable.
                        pendingDeposits = tPD
                        If pendingDeposits IsNot Nothing Then
                            deTable = pendingDeposits.Table

                            ConstructDepositEntryTable()
                        End If
                End Select

                ' The total is recomputed after either append or replace, since the batch contents
                ' have changed.
                BatchTotal()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Sums Amount over the grid view's rows whose Post flag is true, reading rows through gvBatch
    ''' rather than deTable directly. A null Post counts as false and a null Amount as 0. For
    ''' example, posted rows of 100.00 and 25.50 plus an unposted 50.00 give 125.50.
    ''' </summary>
    Private Sub BatchTotal()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim total As Decimal = 0.0
            Dim dgr As DataRow
            lblBatchTotal.Text = ""

            For i As Integer = 0 To gvBatch.RowCount - 1
                dgr = CType(gvBatch.GetRow(i), System.Data.DataRowView).Row
                If xNullFunctions.bNull(dgr("Post"), 0, True) Then total += xNullFunctions.decNull(dgr("Amount"), 0, True)
            Next

            'display totals
            If total > 0 Then
                ' Only a positive total is shown. A zero or negative sum leaves the label blank,
                ' as cleared above.
                lblBatchTotal.Text = "Total:  " & FormatCurrency(total, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

#End Region

End Class
