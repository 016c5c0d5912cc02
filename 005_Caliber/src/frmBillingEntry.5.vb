' Validates and posts the checked billing entries in the dgMain grid. The post button runs
' ValidateInput, which walks each checked, committed row, stops at the first missing or invalid
' field with a message and moves the editor there, and collects Accounting Hold and Do Not Accept
' Payment conditions to confirm once with the user. Posting then runs on a BackgroundWorker while
' a modal status form blocks the UI. PostFinished records success or failure on that form, and the
' click handler reads it to either close the form or drop the posted rows. The answers to the two
' confirmations are stored in form fields.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports CaliberData
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmBillingEntry
    Inherits XtraForm

#Region " Private Variables "

#End Region

    ''' <summary>
    ''' Returns False at the first failing row after showing a message. Each row is checked in a
    ''' fixed order (client, unit account, transaction account, posting code, posting date, amount,
    ''' closed period, cost center), so the user fixes one problem at a time. Returns True when
    ''' every checked row passes, including when no row is checked.
    ''' </summary>
    Private Function ValidateInput() As Boolean
        ' These flags accumulate across all rows, so each confirmation is asked at most once,
        ' after the loop rather than per row.
        Dim bDoNotAcceptPayment As Boolean = False
        Dim bHasAccountingHold As Boolean = False
        If dgMain.Rows.Count > 0 Then
            Dim row As DataGridViewRow
            For Each row In dgMain.Rows
                ' Only rows whose first cell is checked are validated. The index test skips the
                ' trailing placeholder row shown when AllowUserToAddRows is on. For example, with
                ' 5 rows and adding allowed, only indexes 0 to 3 are checked.
                If CBool(row.Cells(0).Value) AndAlso row.Index < dgMain.RowCount - IIf(dgMain.AllowUserToAddRows, 1, 0) Then

                    ' -1 means the client is not yet resolved. The visible client column is tried
                    ' first, name before code, and then the row's tag.
                    Dim ClientIndex As Integer = -1
                    If colClientName.Visible Then
                        ' The combo position is used as an index into arClients only when the
                        ' combo holds exactly as many items as arClients, so the two lists can be
                        ' read as parallel.
                        If CType(row.Cells(colClientName.Index), DataGridViewComboBoxCell).Items.Count = arClients.Count Then
                            Try
                                ClientIndex = CType(row.Cells(colClientName.Index), DataGridViewComboBoxCell).Items.IndexOf(row.Cells(colClientName.Index).Value)
                            Catch ex As Exception
                                ClientIndex = -1
                            End Try
                        End If
                    Else
                        If colClientCode.Visible Then
                            If CType(row.Cells(colClientCode.Index), DataGridViewComboBoxCell).Items.Count = arClients.Count Then
                                Try
                                    ClientIndex = CType(row.Cells(colClientCode.Index), DataGridViewComboBoxCell).Items.IndexOf(row.Cells(colClientCode.Index).Value)
                                Catch ex As Exception
                                    ClientIndex = -1
                                End Try
                            End If
                        End If
                    End If

                    ' Fallback for rows whose combo lookup failed: the ClientID of a loaded
                    ' BillingTransactionRecord is matched against arClients by position. Any error
                    ' here leaves ClientIndex at -1.
                    If ClientIndex = -1 Then
                        Try
                            If TypeOf row.Tag Is BillingTransactionRecord Then
                                Dim i As Integer = 0
                                Dim c As Client
                                For Each c In arClients
                                    If c.ClientID = CType(row.Tag, BillingTransactionRecord).ClientID Then
                                        ClientIndex = i
                                        Exit For
                                    End If

                                    i += 1
                                Next
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                    Dim objClient As Client = Nothing
                    If ClientIndex >= 0 Then
                        objClient = CType(arClients(ClientIndex), Client)
                    End If

                    ' An unresolved client on any checked row stops the whole post.
                    If objClient Is Nothing Then
                        MsgBox("You have not selected a client for all rows, transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                        Return False
                    End If

                    ' Even with a resolved client, both client cells being empty rejects the row.
                    ' The editor opens on whichever client column is visible.
                    If row.Cells(colClientName.Index).Value = "" AndAlso row.Cells(colClientCode.Index).Value = "" Then
                        MsgBox("All entries must have a client specified, transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                        If dgMain.Columns(colClientName.Index).Visible Then
                            dgMain.CurrentCell = dgMain.Rows(dgMain.Rows.IndexOf(row)).Cells(colClientName.Index)
                        Else
                            dgMain.CurrentCell = dgMain.Rows(dgMain.Rows.IndexOf(row)).Cells(colClientCode.Index)
                        End If
                        dgMain.BeginEdit(True)
                        Return False
                    End If

                    ' Any one of the account, owner or address cells being filled satisfies this
                    ' check.
                    If row.Cells(colAccount.Index).Value = "" AndAlso row.Cells(colOwner.Index).Value = "" AndAlso row.Cells(colAddress.Index).Value = "" Then
                        MsgBox("All entries must have a unit account specified, transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                        dgMain.CurrentCell = dgMain.Rows(dgMain.Rows.IndexOf(row)).Cells(colAccount.Index)
                        dgMain.BeginEdit(True)
                        Return False
                    End If

                    If row.Cells(colTransAccount.Index).Value = "" Then
                        MsgBox("All entries must have a transaction account specified, transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                        dgMain.CurrentCell = dgMain.Rows(dgMain.Rows.IndexOf(row)).Cells(colTransAccount.Index)
                        dgMain.BeginEdit(True)
                        Return False
                    End If

                    If row.Cells(colPostingCode.Index).Value = "" Then
                        MsgBox("All entries must have a posting code specified, transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                        dgMain.CurrentCell = dgMain.Rows(dgMain.Rows.IndexOf(row)).Cells(colPostingCode.Index)
                        dgMain.BeginEdit(True)
                        Return False
                    End If

                    If row.Cells(colPostingDate.Index).Value = "" Then
                        MsgBox("All entries must have a posting date specified, transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                        dgMain.CurrentCell = dgMain.Rows(dgMain.Rows.IndexOf(row)).Cells(colPostingDate.Index)
                        dgMain.BeginEdit(True)
                        Return False
                    End If

                    ' A zero amount, as returned by decNull with its 0 default, fails here and a
                    ' negative one fails next, so only positive amounts pass.
                    If AlmeVo.xNullFunctions.decNull(row.Cells(colAmount.Index).Value, 0, True) = 0 Then
                        MsgBox("All entries must have an amount specified, transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                        dgMain.CurrentCell = dgMain.Rows(dgMain.Rows.IndexOf(row)).Cells(colAmount.Index)
                        dgMain.BeginEdit(True)
                        Return False
                    End If

                    If AlmeVo.xNullFunctions.decNull(row.Cells(colAmount.Index).Value, 0, True) < 0 Then
                        MsgBox("All entries must have a positive amount specified, transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                        dgMain.CurrentCell = dgMain.Rows(dgMain.Rows.IndexOf(row)).Cells(colAmount.Index)
                        dgMain.BeginEdit(True)
                        Return False
                    End If

                    ' The posting date is checked against the client's AR closing setting. An
                    ' entry dated into a period closed for that client stops posting.
                    If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(objClient.ClientID, Enums.ClosingTypes.AR, CDate(AlmeVo.xNullFunctions.dNull(row.Cells(colPostingDate.Index).Value, 0, True))) Then
                        MsgBox("You cannot post entries into a closed accounting period for this client, transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                        dgMain.CurrentCell = dgMain.Rows(dgMain.Rows.IndexOf(row)).Cells(colPostingDate.Index)
                        dgMain.BeginEdit(True)
                        Return False
                    End If

                    ' A Nothing or Boolean tag marks a row entered in this grid. Any other tag is
                    ' a loaded record, handled in the Else branch.
                    If (row.Tag Is Nothing) OrElse TypeOf row.Tag Is Boolean Then
                        ' only do detection of posting code and account type for new rows to the grid
                        If SharedObjects.Globals.CCSettings.ForceCostCenters(objClient.ClientID) AndAlso AlmeVo.xNullFunctions.sNull(row.Cells(colCostCenter.Index).Value, 0, True) = "" Then
                            MsgBox("A cost center must be specified for all entries for " & objClient.Name & ", transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                            dgMain.Rows(dgMain.Rows.IndexOf(row)).Selected = True
                            Return False
                        End If

                        ' These locals shadow the form's column fields of the same names, which is
                        ' why the column objects below are reached through Me.
                        Dim colPostingCode As DataGridViewComboBoxCell = CType(row.Cells(Me.colPostingCode.Index), DataGridViewComboBoxCell)
                        Dim colAccount As DataGridViewComboBoxCell = CType(row.Cells(Me.colAccount.Index), DataGridViewComboBoxCell)
                        Dim colClientName As DataGridViewComboBoxCell = CType(row.Cells(Me.colClientName.Index), DataGridViewComboBoxCell)
                        Dim colClientNumber As DataGridViewComboBoxCell = CType(row.Cells(Me.colClientCode.Index), DataGridViewComboBoxCell)
                        Dim colAddress As DataGridViewComboBoxCell = CType(row.Cells(Me.colAddress.Index), DataGridViewComboBoxCell)
                        Dim colOwner As DataGridViewComboBoxCell = CType(row.Cells(Me.colOwner.Index), DataGridViewComboBoxCell)

                        ' ClientIndex is resolved again from the combo alone, then reused for the
                        ' posting code and account positions. Each value is read straight after it
                        ' is assigned.
                        If Me.colClientName.Visible Then
                            ClientIndex = colClientName.Items.IndexOf(row.Cells(Me.colClientName.Index).Value)
                        ElseIf Me.colClientCode.Visible Then
                            ClientIndex = colClientNumber.Items.IndexOf(row.Cells(Me.colClientCode.Index).Value)
                        End If
                        objClient = CType(arClients(ClientIndex), Client)

                        ' Finds the per-client settings whose PostingCodes and OBJAccounts lists
                        ' are indexed by the posting code and account combo positions.
                        Dim mARClientSetting As ClientSpecificRowSettings = Nothing
                        Dim itm As ClientSpecificRowSettings
                        For Each itm In mARClientSettings
                            If itm.ClientID = objClient.ClientID Then
                                mARClientSetting = itm
                                Exit For
                            End If
                        Next

                        ' For example, a posting code that is the third item in the combo maps to
                        ' PostingCodes(2).
                        ClientIndex = colPostingCode.Items.IndexOf(row.Cells(Me.colPostingCode.Index).Value)
                        Dim objPostingCode As PostingCode = CType(mARClientSetting.PostingCodes(ClientIndex), PostingCode)

                        ' The account position comes from the first visible column among account,
                        ' owner and address, and each one indexes the same OBJAccounts list.
                        If Me.colAccount.Visible Then
                            ClientIndex = colAccount.Items.IndexOf(row.Cells(Me.colAccount.Index).Value)
                        ElseIf Me.colOwner.Visible Then
                            ClientIndex = colOwner.Items.IndexOf(row.Cells(Me.colOwner.Index).Value)
                        ElseIf Me.colAddress.Visible Then
                            ClientIndex = colAddress.Items.IndexOf(row.Cells(Me.colAddress.Index).Value)
                        End If

                        If ClientIndex > -1 Then
                            ' Do Not Accept Payment only counts for payment-type posting codes,
                            ' while an Accounting Hold counts for any posting code.
                            If CType(mARClientSetting.OBJAccounts(ClientIndex), UnitAccount).DoNotAcceptPayment Then
                                If objPostingCode.Type = Enums.PostingCodeTypes.Payment Then
                                    bDoNotAcceptPayment = True
                                End If
                            End If

                            If CType(mARClientSetting.OBJAccounts(ClientIndex), UnitAccount).AccountingHold Then
                                bHasAccountingHold = True
                            End If
                        End If
                    Else
                        ' dealing with a record that's loaded into the grid
                        If TypeOf row.Tag Is BillingTransactionRecord Then
                            ' Loaded records carry their own hold and payment status, so no lookup
                            ' into the client settings is needed.
                            If CType(row.Tag, BillingTransactionRecord).PostingCode.Type = Enums.PostingCodeTypes.Payment AndAlso CType(row.Tag, BillingTransactionRecord).DoNotAcceptPayment Then
                                bDoNotAcceptPayment = True
                            End If

                            If CType(row.Tag, BillingTransactionRecord).AccountingHold Then
                                bHasAccountingHold = True
                            End If
                        ElseIf TypeOf row.Tag Is ImportedTransactionRecord Then
                            ' Imported records get only the cost center check here. A cell holding
                            ' Nothing fails, whereas for new rows an empty string also fails.
                            If SharedObjects.Globals.CCSettings.ForceCostCenters(objClient.ClientID) AndAlso row.Cells(colCostCenter.Index).Value Is Nothing Then
                                MsgBox("A cost center must be specified for all entries for " & objClient.Name & ", transactions will not be posted.", MsgBoxStyle.Information, gBrandName)
                                dgMain.Rows(dgMain.Rows.IndexOf(row)).Selected = True
                                Return False
                            End If
                        End If
                    End If

                End If

            Next
        End If

        ' The fields are set only when the matching condition was found; otherwise they keep their
        ' current values.
        If bHasAccountingHold Then
            If MsgBox("There are entries for accounts that are in an 'Accounting Hold' status, do you wish to post transactions for those accounts?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                mPostPaymentsForAccountingHoldAccounts = True
            Else
                mPostPaymentsForAccountingHoldAccounts = False
            End If
        End If

        If bDoNotAcceptPayment Then
            If MsgBox("There are entries for accounts that are in a 'Do Not Accept Payment' delinquency status, do you wish to post payments for those accounts?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                mPostPaymentsForDoNotAcceptAccounts = True
            Else
                mPostPaymentsForDoNotAcceptAccounts = False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Validates, posts the checked rows, then either closes the form or removes the posted rows.
    ''' The cursor is reset and totals recalculated whether posting completed or threw.
    ''' </summary>
    Private Sub btnPost_Click(sender As Object, e As EventArgs) Handles btnPost.Click
        If ValidateInput() Then
            Try
                If dgMain.Rows.Count > 0 Then
                    Cursor = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor appear before the long-running call.
                    Application.DoEvents()

                    ' AndAlso binds tighter than OrElse, so this reads as (one row with an amount
                    ' above 0) or (more than one row). A single row without a positive amount
                    ' posts nothing and shows no message.
                    If dgMain.Rows.Count = 1 AndAlso xNullFunctions.decNull(dgMain.Rows(0).Cells(colAmount.Index).Value, 0, True) > 0 OrElse dgMain.Rows.Count > 1 Then
                        ' Returns only after the status dialog closes, so fStat.DialogResult
                        ' already holds the outcome set by PostFinished.
                        PostEntriesGrouped(chkAutoApply.Checked)

                        If fStat.DialogResult <> DialogResult.OK Then
                            ' Posting did not complete and its message was shown, so the grid is left as it is.
                        ElseIf source = 1 Then
                            ' Sets this form's DialogResult to OK, which closes it when it was
                            ' shown as a dialog.
                            DialogResult = DialogResult.OK
                        Else
                            ' Checked rows are gathered first and removed in a second loop,
                            ' because removing rows while enumerating dgMain.Rows would break the
                            ' enumeration. A row that fails to remove stays in the grid.
                            Dim arRemoving As New ArrayList
                            Dim row As DataGridViewRow
                            For Each row In dgMain.Rows
                                If xNullFunctions.bNull(row.Cells(0).Value, 0, True) Then
                                    arRemoving.Add(row)
                                End If

                            Next

                            For Each row In arRemoving
                                Try
                                    dgMain.Rows.Remove(row)
                                Catch
                                End Try
                            Next
                        End If
                    End If
                Else
                    MsgBox("You must have at least one complete entry in order to post transactions.  Please try again.", MsgBoxStyle.Exclamation, "Entry Error")
                End If
            Catch ex As Exception
                ' The cursor is reset before the message box so a wait cursor is not left showing
                ' during the error.
                Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
            Cursor = Cursors.Default
            Application.DoEvents()
            ' Totals are refreshed after posted rows may have been removed.
            CalculateTotals()
        End If
    End Sub

    ''' <summary>
    ''' The auto-apply choice is passed through the mRunAutoApplication field, since RunWorkerAsync
    ''' is called with no argument.
    ''' </summary>
    Private Sub PostEntriesGrouped(ByVal bRunAutoApplications As Boolean)
        mRunAutoApplication = bRunAutoApplications
        Dim mtSave As New ComponentModel.BackgroundWorker
        AddHandler mtSave.DoWork, AddressOf PostEntriesGroupedThreaded
        AddHandler mtSave.RunWorkerCompleted, AddressOf PostFinished
        mtSave.RunWorkerAsync()

        ' The completion handler is raised on the UI thread through its message loop, so it cannot
        ' run before this dialog's loop starts. That ordering means fStat is already assigned when
        ' PostFinished uses it.
        fStat = New frmStatus("Posting Entries...", True, False, False)
        fStat.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sets Abort on error and OK otherwise, which is the result btnPost_Click reads. Hiding the
    ''' modal dialog ends ShowDialog in PostEntriesGrouped.
    ''' </summary>
    Private Sub PostFinished(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        If e.Error IsNot Nothing Then
            fStat.DialogResult = DialogResult.Abort
        Else
            fStat.DialogResult = DialogResult.OK
        End If
        fStat.Hide()

        ' The error message is shown only after the status form has been hidden.
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, gBrandName)
        End If
    End Sub

End Class
