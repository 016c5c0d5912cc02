' Handles the deposit entry form's actions: entering a deposit into the batch grid, validating
' that entry, clearing the entry area and reconfiguring the form. btnEnter_Click takes ClientID
' and UnitAccountID from the search selection (SelectedOwner for AR, SelectedGLAccount for GL) or
' from RowBeingEdited. It passes them to IsValidated, then writes the entry fields into a new or
' existing deTable row. Each new row gets a fresh GUID, and a matching PendingDeposit is
' registered in pendingDeposits. The methods share curEntryMode, RowBeingEdited, bIsEditing,
' deTable and mDESettings, and a successful enter always returns the form to new-entry mode.
' pbGear_Click swaps in new settings and calls ConfigureDataEntryArea before
' ConstructDepositEntryTable.
Imports System.ComponentModel
Imports System.Reflection
Imports Caliber.Base.Interfaces
Imports CaliberData
Imports Caliber.Base.Models.Entities
Imports DevExpress.Utils.DragDrop
Imports Functions = AlmeVo.Functions
Imports Globals = AlmeVo.Globals
Imports Enums = AlmeVo.Enums
Imports Messages = AlmeVo.Messages
Imports xNullFunctions = AlmeVo.xNullFunctions
Imports Common_Objects

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraGrid.Columns


Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnEnter_Click(sender As Object, e As EventArgs) Handles btnEnter.Click
        ' Every handler here follows the same timing pattern: log entry with the
        ' "Accounting.Deposit Entry" area, start a stopwatch, and in Finally log the elapsed
        ' milliseconds even when the body throws.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' loc is bumped before each step so the inner Catch can report how far the method got.
            ' For example, if the ListItem cast of the cost center fails, loc is 36 and the
            ' message reads "Error line: 36".
            Dim loc As Integer = 0
            Try
                Dim RowToUpdate As DataRow
                Dim ClientID As Integer = 0
                Dim UnitAccountID As Integer = 0
                Dim alControls As New ArrayList
                loc = 1

                ' In new mode the IDs come from the search control matching the pressed toolbar
                ' button; in edit mode they are read back from the grid row being edited.
                If curEntryMode = EntryModes.[New] Then
                    loc = 2
                    If tsbARDeposits.Down Then
                        loc = 3
                        If SelectedOwner Is Nothing = False Then
                            loc = 4
                            ' An owner selection without a ClientID is treated the same as no
                            ' selection, and the method stops before validation.
                            If Not SelectedOwner("ClientID") Is Nothing Then
                                loc = 5
                                ClientID = SelectedOwner("ClientID")
                                loc = 6
                                UnitAccountID = SelectedOwner("UnitAccountID")
                                loc = 7
                            Else
                                MsgBox("You must first make a selection above.", MsgBoxStyle.Exclamation, "Input Error")
                                Exit Sub
                            End If
                        Else
                            MsgBox("You must first make a selection above.", MsgBoxStyle.Exclamation, "Input Error")
                            Exit Sub
                        End If
                    Else
                        loc = 8
                        If Not SelectedGLAccount Is Nothing Then
                            loc = 9
                            If Not SelectedGLAccount("ClientID") Is Nothing Then
                                loc = 10
                                ' GL deposits carry only a ClientID; UnitAccountID stays 0 for
                                ' them.
                                ClientID = SelectedGLAccount("ClientID")
                                loc = 11
                            Else
                                MsgBox("You must first make a selection above.", MsgBoxStyle.Exclamation, "Input Error")
                            End If
                        Else
                            MsgBox("You must first make a selection above.", MsgBoxStyle.Exclamation, "Input Error")
                            Exit Sub
                        End If
                    End If
                Else
                    loc = 12
                    If RowBeingEdited Is Nothing = False Then
                        loc = 13
                        ' Both IDs are read with 0 as the fallback, so an edited row with empty ID
                        ' columns is validated as client 0 and unit account 0.
                        ClientID = xNullFunctions.iNull(RowBeingEdited.Item("ClientID"), 0, True)
                        loc = 14
                        UnitAccountID = xNullFunctions.iNull(RowBeingEdited.Item("UnitAccountID"), 0, True)
                        loc = 15
                    Else
                        MsgBox("Please reselect an entry to edit.", MsgBoxStyle.Exclamation, "Input Error")
                        Exit Sub
                    End If
                End If

                loc = 16
                ' If validation fails, nothing below runs and the entry fields stay as typed so
                ' the user can correct them.
                If IsValidated(ClientID, UnitAccountID) = True Then
                    loc = 17
                    ' The pending deposits collection is created lazily on the first entry that
                    ' passes validation.
                    If pendingDeposits Is Nothing Then
                        pendingDeposits = New PendingDepositsCollection
                    End If

                    loc = 18
                    If curEntryMode = EntryModes.[New] Then
                        loc = 19
                        ' The selection is checked again after validation, so a new entry is never
                        ' built when the active mode has no selection.
                        If (tsbARDeposits.Down And SelectedOwner Is Nothing) Or (tsbGLDeposits.Down And SelectedGLAccount Is Nothing) Then
                            Exit Sub
                        End If

                        loc = 20
                        ' NewRow creates a detached row with deTable's columns; it only joins the
                        ' table further down, after every field has been filled in.
                        RowToUpdate = deTable.NewRow

                        RowToUpdate("Post") = True

                        loc = 21
                        ' The GUID ties the grid row to its PendingDeposit in pendingDeposits, so
                        ' the two can be matched later.
                        RowToUpdate("GUID") = Guid.NewGuid

                        loc = 22
                        Dim pendingDeposit As New PendingDepositsCollection.PendingDeposit

                        loc = 23
                        pendingDeposit.GUID = RowToUpdate("GUID")

                        loc = 24
                        ' A new deposit starts with an empty list of payment applications.
                        pendingDeposit.PaymentApplications = New List(Of PendingDepositsCollection.PendingDeposit.PaymentApplication)

                        loc = 25
                        pendingDeposits.Add(pendingDeposit)

                        loc = 26
                    Else
                        loc = 27
                        ' Edits write straight into the existing table row, and no new
                        ' PendingDeposit is created, so the row keeps its original GUID.
                        RowToUpdate = RowBeingEdited
                        loc = 28
                    End If

                    loc = 29
                    ' The amount is parsed to a decimal and stored as a formatted currency string
                    ' with a "$" symbol. IsValidated has already ensured it is numeric and
                    ' non-zero.
                    RowToUpdate("Amount") = Functions.FormatCurrency(xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                    loc = 30
                    RowToUpdate("Description") = txtDescription.Text
                    loc = 31
                    RowToUpdate("DepositSlip") = chkAddToDepositSlip.Checked
                    loc = 32
                    RowToUpdate("RefNumber") = txtRefNumber.Text
                    loc = 33
                    ' The posting date is stored as a short date string, so its format follows the
                    ' current culture.
                    RowToUpdate("PostingDate") = dpPostingDate.Value.ToShortDateString

                    loc = 34
                    ' With no cost center chosen, the row gets an empty name and ID 0 rather than
                    ' nulls.
                    If Not cboCostCenter.SelectedItem Is Nothing Then
                        loc = 35
                        RowToUpdate("CostCenter") = cboCostCenter.SelectedItem
                        loc = 36
                        RowToUpdate("CostCenterID") = CType(cboCostCenter.SelectedItem, Common_Objects.ListItem).Value
                        loc = 37
                    Else
                        RowToUpdate("CostCenter") = ""
                        loc = 38
                        RowToUpdate("CostCenterID") = 0
                    End If

                    loc = 39
                    ' In GL mode the debit account is refreshed on every enter. The client, credit
                    ' account and ID fields are filled only for new rows, so editing a row never
                    ' changes them.
                    If tsbGLDeposits.Down Then
                        loc = 40
                        RowToUpdate("DebitGLAccount") = cboDebitGLAccount.SelectedItem
                        loc = 41
                        ' IsValidated rejects a GL entry whose debit account combo has no
                        ' selection before this cast runs.
                        RowToUpdate("DebitGLAccountID") = xNullFunctions.iNull(CType(cboDebitGLAccount.SelectedItem, Common_Objects.ListItem).Value, 0, True)
                        loc = 42
                        If curEntryMode = EntryModes.[New] Then
                            loc = 43
                            RowToUpdate("Client") = uSGL.cboClients.Text
                            loc = 44
                            RowToUpdate("Owner") = ""
                            loc = 45
                            RowToUpdate("Address") = ""
                            loc = 46
                            RowToUpdate("AccountNumber") = ""
                            loc = 47
                            RowToUpdate("TransactionAccount") = ""
                            loc = 48
                            RowToUpdate("PostingCode") = ""
                            loc = 49
                            ' The credit account label is "number - name" when the account has a
                            ' number and just the name otherwise. For example, "4000" and "Sales"
                            ' give "4000 - Sales", while "" and "Sales" give "Sales".
                            RowToUpdate("CreditGLAccount") = IIf(SelectedGLAccount("AccountNumber") <> "", SelectedGLAccount("AccountNumber") & " - ", "") & SelectedGLAccount("AccountName")
                            loc = 50
                            RowToUpdate("CreditGLAccountID") = SelectedGLAccount("AccountID")
                            loc = 51
                            RowToUpdate("TAcctID") = 0
                            loc = 52
                            RowToUpdate("PostingCodeID") = 0
                            loc = 53
                            RowToUpdate("ContactID") = 0
                            loc = 54
                            ' ClientID here comes from the GL search control's client combo, not
                            ' from the ClientID local read from SelectedGLAccount.
                            RowToUpdate("ClientID") = uSGL.cboClients.EditValue
                            loc = 55
                            ' DepositType records which of the two entry modes produced the row,
                            ' and the AR branch below sets the other value.
                            RowToUpdate("DepositType") = Enums.DepositTypes.GL
                            loc = 56
                            RowToUpdate("UnitAccountID") = 0
                            loc = 57
                        End If
                    Else
                        loc = 58
                        ' In AR mode IsValidated has already required both a transaction account
                        ' and a posting code, so these casts have a selected item to work on.
                        RowToUpdate("TransactionAccount") = cboTransactionAccount.SelectedItem
                        loc = 59
                        RowToUpdate("TAcctID") = CType(cboTransactionAccount.SelectedItem, Common_Objects.TransactionAccount).TAcctID
                        loc = 60
                        RowToUpdate("PostingCode") = cboPostingCode.SelectedItem
                        loc = 61
                        RowToUpdate("PostingCodeID") = CType(cboPostingCode.SelectedItem, CaliberData.PostingCode).ID
                        loc = 62
                        If curEntryMode = EntryModes.[New] Then
                            loc = 63
                            ' The Client column shows either the client code or the client name,
                            ' depending on the UseClientCode setting.
                            If mDESettings.UseClientCode Then
                                loc = 64
                                RowToUpdate("Client") = SelectedOwner("ClientCode")
                            Else
                                loc = 65
                                RowToUpdate("Client") = SelectedOwner("ClientName")
                            End If
                            loc = 66
                            RowToUpdate("Owner") = SelectedOwner("DisplayName")
                            loc = 67
                            RowToUpdate("Address") = SelectedOwner("UnitAddress1")
                            loc = 68
                            RowToUpdate("AccountNumber") = SelectedOwner("AccountNumber")
                            loc = 69
                            ' AR rows blank the GL account text and zero the GL IDs, mirroring how
                            ' GL rows blank the owner and account fields.
                            RowToUpdate("DebitGLAccount") = ""
                            loc = 70
                            RowToUpdate("CreditGLAccount") = ""
                            loc = 71
                            RowToUpdate("ClientID") = SelectedOwner("ClientID")
                            loc = 72
                            RowToUpdate("ContactID") = SelectedOwner("ContactID")
                            loc = 73
                            RowToUpdate("DepositType") = Enums.DepositTypes.AR
                            loc = 74
                            RowToUpdate("DebitGLAccountID") = 0
                            loc = 75
                            RowToUpdate("CreditGLAccountID") = 0
                            loc = 76
                            RowToUpdate("UnitAccountID") = SelectedOwner("UnitAccountID")
                            loc = 77
                        End If
                    End If

                    alControls = New ArrayList
                    loc = 78
                    If curEntryMode = EntryModes.[New] Then
                        loc = 79
                        ' Only new rows are added; an edited row is already part of deTable.
                        deTable.Rows.Add(RowToUpdate)
                    End If
                    loc = 80
                    ' AcceptChanges marks every row Unchanged, so row state cannot later tell new
                    ' entries from edited ones.
                    deTable.AcceptChanges()
                    loc = 81
                    gcBatch.DataSource = deTable
                    loc = 82
                    ' The batch total is recalculated after each entry so it includes the added or
                    ' changed amount.
                    BatchTotal()

                    loc = 83
                    Select Case curEntryMode
                        Case EntryModes.[New]
                        Case Else
                    End Select

                    loc = 84
                    ' After the fields are cleared, the matching search control is reset, honoring
                    ' the ClearFilters setting, and focus goes to its client combo. The AR combo
                    ' only gets focus when it is visible.
                    ClearEntryArea()

                    loc = 85
                    If tsbARDeposits.Down Then
                        loc = 86
                        uSO.StartOver(mDESettings.ClearFilters)
                        loc = 87
                        uSO.Focus()
                        loc = 88
                        If uSO.cboClients.Visible Then uSO.cboClients.Focus()
                        loc = 89
                    Else
                        loc = 90
                        uSGL.StartOver(mDESettings.ClearFilters)
                        loc = 91
                        uSGL.Focus()
                        loc = 92
                        uSGL.cboClients.Focus()
                        loc = 93
                    End If

                    ' Resetting the edit state and mode makes the next enter create a new row.
                    RowBeingEdited = Nothing
                    loc = 94
                    bIsEditing = False
                    loc = 95
                    lblEntryType.Text = "New entry for:"
                    loc = 96
                    curEntryMode = EntryModes.[New]
                End If
            Catch ex As Exception
                ' Errors inside the entry steps are shown to the user with the loc step number and
                ' are not rethrown, so the outer Catch does not log them.
                MsgBox("Error entering entry. Error line: " & loc.ToString & Environment.NewLine & ex.Message, MsgBoxStyle.Exclamation, Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure, which shows a message,
    ''' usually focuses the related control and returns False. The order is: amount present, numeric
    ''' and non-zero; cost center where one is required; AR transaction account and posting code, or
    ''' GL debit account; then the on-hold check with its role-based override.
    ''' </summary>
    Private Function IsValidated(ClientID As Integer, UnitAccountID As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {ClientID, UnitAccountID}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ErrorSource As String
            Dim strSP As String
            Dim bIsOnHold As Boolean

            If txtAmount.Text = "" Then
                MsgBox("You must first enter an amount. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtAmount.Focus()
                Return False
            End If
            If IsNumeric(txtAmount.Text) = False Then
                MsgBox("Your amount entry is not valid. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtAmount.Focus()
                Return False
            Else
                ' Text such as "0.00" passes IsNumeric but is rejected here as a zero amount.
                If xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) = 0 Then
                    MsgBox("You must enter a non-zero amount. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                    txtAmount.Focus()
                    Return False
                End If
            End If

            ' A cost center is required only when the combo is visible, has no selection and cost
            ' centers are forced for the caller's ClientID.
            If cboCostCenter.Visible And cboCostCenter.SelectedItem Is Nothing And SharedObjects.Globals.CCSettings.ForceCostCenters(ClientID) Then
                MsgBox("You must first select a cost center. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                cboCostCenter.Focus()
                Return False
            End If

            ' The transaction account and posting code checks apply only to AR deposits; GL
            ' deposits skip them.
            If tsbARDeposits.Down And (cboTransactionAccount.SelectedItem Is Nothing) Then
                MsgBox("There is no transaction account selected. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                cboTransactionAccount.Focus()
                Return False
            End If
            If tsbARDeposits.Down And (cboPostingCode.SelectedItem Is Nothing) Then
                MsgBox("There is no posting code selected. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                cboPostingCode.Focus()
                Return False
            End If
            If tsbGLDeposits.Down And (cboDebitGLAccount Is Nothing) Then
                MsgBox("Please enable the Debit GL Account Control and select an account.", MsgBoxStyle.Exclamation, "Validation Error")
                cboCostCenter.Focus()
            ElseIf tsbGLDeposits.Down And (cboDebitGLAccount.SelectedItem Is Nothing) Then
                MsgBox("There is no debit GL account selected. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                cboCostCenter.Focus()
                Return False
            End If

            ErrorSource = ""
            strSP = ""
            bIsOnHold = False
            ' The on-hold flag comes from the IsUnitAccountOnHold stored procedure, keyed by the
            ' unit account ID, and is read into bIsOnHold as a Boolean scalar.
            strSP = "EXEC IsUnitAccountOnHold " & xNullFunctions.iNull(UnitAccountID, 1, True)
            Globals.DT.SelectScalarObject(strSP, bIsOnHold, "b", ErrorSource)
            If bIsOnHold = True Then
                ' Users with the Administrator or Accounting Administrator role can accept a
                ' payment on a held account by answering Yes. Everyone else is always refused.
                If SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Accounting Administrator") Then
                    If MsgBox("This owner account is on hold and payments should not be accepted." & vbCrLf & vbCrLf & "Do you want to accept this payment anyway?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Account On Hold") = MsgBoxResult.No Then
                        Return False
                    End If
                Else
                    MsgBox("This owner account is on hold and payments cannot be accepted. You do not have permission to override this.", MsgBoxStyle.Exclamation, "Account On Hold")
                    Return False
                End If
            End If

            ' Reaching this point means every check passed, or an administrator chose to override
            ' the hold.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Function

    ''' <summary>
    ''' Empties the entry fields, returns focus to FirstControl when one is set, and drops the
    ''' edited row. Unlike a successful enter, it leaves curEntryMode and lblEntryType unchanged.
    ''' </summary>
    Private Sub pbClear_Click(sender As Object, e As EventArgs) Handles pbClear.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ClearEntryArea()
            If FirstControl IsNot Nothing Then FirstControl.Focus()
            RowBeingEdited = Nothing
            bIsEditing = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The new settings are applied only when the configuration dialog closes with OK; Cancel
    ''' leaves mDESettings and the form as they were.
    ''' </summary>
    Private Sub pbGear_Click(sender As Object, e As EventArgs) Handles pbGear.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim frmConfig As New frmDepositEntryConfiguration

            If frmConfig.ShowDialog = DialogResult.OK Then
                mDESettings = frmConfig.Settings
                ' The entry area is reconfigured from the new settings before
                ' ConstructDepositEntryTable runs.
                ConfigureDataEntryArea()
                ConstructDepositEntryTable()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

End Class
