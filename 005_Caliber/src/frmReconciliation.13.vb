' Event handlers and helpers for the reconciliation form that keep its checks and deposits grids
' in step with the auto-reconciliation popup fRecPopup, and that open bank statements or import
' bank files. Grid rows carry a ReconciliationItem or ReconciliationDepositSlip in Tag, and an
' AutoRecItemID of 0 means the row is not linked to a popup item. List 0 of the popup pairs with
' dgChecks and list 1 with dgDeposits. Ticking column 0 or making a new link pushes the checked
' state to the popup, the popup's clear event unlinks rows, and every value change ends by
' recalculating the reconciled balance. Each handler logs entry, timing and faults under
' "GL.Reconciliation" and rethrows any exception.
Imports System.IO
Imports System.Reflection
Imports Caliber.Common_Objects.DS_Common
Imports Caliber.Common_Objects
Imports AlmeVo
Imports AP_Classes
Imports AP_Classes.AP_Common
Imports Common_Objects.Imports_and_Exports
Partial Public Class frmReconciliation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only a change in column 0 of a data row (RowIndex -1 is the header) is mirrored to popup
    ''' list 0, and only while bEnableAutoRecItems is on. The reconciled balance is recalculated for
    ''' every value change, in any column.
    ''' </summary>
    Private Sub dgChecks_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgChecks.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If bEnableAutoRecItems AndAlso e.ColumnIndex = 0 And e.RowIndex > -1 Then
                If TypeOf dgChecks.AllRows(e.RowIndex).Tag Is ReconciliationItem Then
                    Dim recitem As ReconciliationItem = dgChecks.AllRows(e.RowIndex).Tag

                    ' A zero AutoRecItemID means the row has no popup item, so nothing is sent to
                    ' the popup for it.
                    If recitem.AutoRecItemID <> 0 Then
                        If CBool(dgChecks.GetCellValue(dgChecks.AllRows(e.RowIndex), 0)) Then
                            ' One SetItemChecked call is made per GL id, so an item whose GLIDS
                            ' holds 101 and 102 sends (0, id, 101, 0) and then (0, id, 102, 0).
                            ' Unchecking needs only the item id.
                            For Each glid As Integer In recitem.GLIDS
                                fRecPopup.SetItemChecked(0, recitem.AutoRecItemID, glid, 0)
                            Next
                        Else
                            fRecPopup.SetItemUnChecked(0, recitem.AutoRecItemID)
                        End If
                    End If
                End If
            End If

            UpdateReconciledBalance()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Works like the checks handler but against popup list 1. A ReconciliationItem sends only its
    ''' first GL id with a last argument of 0, while a deposit slip sends its DepositID with a last
    ''' argument of 1.
    ''' </summary>
    Private Sub dgDeposits_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDeposits.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If bEnableAutoRecItems AndAlso e.ColumnIndex = 0 And e.RowIndex > -1 Then
                If TypeOf dgDeposits.AllRows(e.RowIndex).Tag Is ReconciliationItem Then
                    Dim recItem As ReconciliationItem = dgDeposits.AllRows(e.RowIndex).Tag

                    If recItem.AutoRecItemID <> 0 Then
                        If xNullFunctions.bNull(dgDeposits.GetCellValue(dgDeposits.AllRows(e.RowIndex), 0), 0, True) Then
                            ' Only GLIDS.Item(0) is used here. An item with an empty GLIDS list
                            ' makes this call throw, and the exception is logged and rethrown by
                            ' the Catch below.
                            fRecPopup.SetItemChecked(1, recItem.AutoRecItemID, CInt(recItem.GLIDS.Item(0)), 0)
                        Else
                            fRecPopup.SetItemUnChecked(1, recItem.AutoRecItemID)
                        End If
                    End If
                ElseIf TypeOf dgDeposits.AllRows(e.RowIndex).Tag Is ReconciliationDepositSlip Then
                    Dim recItem As ReconciliationDepositSlip = dgDeposits.AllRows(e.RowIndex).Tag

                    If recItem.AutoRecItemID <> 0 Then
                        If xNullFunctions.bNull(dgDeposits.GetCellValue(dgDeposits.AllRows(e.RowIndex), 0), 0, True) Then
                            fRecPopup.SetItemChecked(1, recItem.AutoRecItemID, recItem.DepositID, 1)
                        Else
                            fRecPopup.SetItemUnChecked(1, recItem.AutoRecItemID)
                        End If
                    End If
                End If
            End If

            ' The changed row is passed on only when mBUpdatingRows is False. UpdateOtherRows
            ' takes a list, so the single row is wrapped in an ArrayList.
            If Not mBUpdatingRows Then
                If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
                    Dim dgAL As New ArrayList
                    dgAL.Add(dgDeposits.AllRows(e.RowIndex))

                    UpdateOtherRows(dgAL)
                End If
            End If

            ' This runs after the popup and other-row updates, so the balance reflects them.
            UpdateReconciledBalance()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
    ''' <summary>
    ''' Highlights the popup row in list 1 that matches the first selected deposit row. An unlinked
    ''' row passes an id of 0.
    ''' </summary>
    Private Sub dgDeposits_SelectionChanged(sender As Object, e As EventArgs) Handles dgDeposits.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If bEnableAutoRecItems AndAlso dgDeposits.SelectedRows.Count > 0 Then
                If TypeOf dgDeposits.SelectedRows(0).Tag Is ReconciliationItem Then
                    fRecPopup.SelectRow(1, CType(dgDeposits.SelectedRows(0).Tag, ReconciliationItem).AutoRecItemID)
                ElseIf TypeOf dgDeposits.SelectedRows(0).Tag Is ReconciliationDepositSlip Then
                    fRecPopup.SelectRow(1, CType(dgDeposits.SelectedRows(0).Tag, ReconciliationDepositSlip).AutoRecItemID)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the deposits handler, only ReconciliationItem tags are looked up, because dgChecks
    ''' holds no deposit slips.
    ''' </summary>
    Private Sub dgChecks_SelectionChanged(sender As Object, e As EventArgs) Handles dgChecks.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If bEnableAutoRecItems AndAlso dgChecks.SelectedRows.Count > 0 Then
                If TypeOf dgChecks.SelectedRows(0).Tag Is ReconciliationItem Then
                    fRecPopup.SelectRow(0, CType(dgChecks.SelectedRows(0).Tag, ReconciliationItem).AutoRecItemID)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Changing the interest GL account reruns the interest-earned text handler, so both inputs go
    ''' through the same logic, with the combo box passed as the sender.
    ''' </summary>
    Private Sub cmbInterestGLAccount_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbInterestGLAccount.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            txtInterestEarned_TextChanged(sender, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' The size and position fixes are applied before the visibility toggle. A popup shorter than
    ''' 20 pixels gets its default 602x587 size back. With Ctrl held, the popup also moves to this
    ''' form's location, so a Ctrl-click on a visible popup moves and resizes it and then hides it.
    ''' </summary>
    Private Sub RadButton1_Click(sender As Object, e As EventArgs) Handles btnAutoRecPopup.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If bEnableAutoRecItems Then
                If fRecPopup.Size.Height < 20 Then
                    fRecPopup.Size = New System.Drawing.Size(602, 587)
                End If

                If Control.ModifierKeys = Keys.Control Then
                    fRecPopup.Location = Me.Location
                    fRecPopup.Size = New System.Drawing.Size(602, 587)
                End If

                If fRecPopup.Visible Then
                    fRecPopup.Visible = False
                Else
                    fRecPopup.Visible = True
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
    ''' <summary>
    ''' Unlinks the first row of the matching grid whose item carries the given id by setting its
    ''' AutoRecItemID to 0, then stops. Check state and balance are left as they are, and an
    ''' itemType other than 0 or 1 does nothing.
    ''' </summary>
    Private Sub fRecPopup_ClearAutoRecItem(itemType As Integer, autorecitemID As Integer) Handles fRecPopup.ClearAutoRecItem
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {itemType, autorecitemID}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If itemType = 0 Then
                For Each row As DataGridViewRow In dgChecks.AllRows
                    ' Every row Tag in dgChecks is assumed to be a ReconciliationItem, since it is
                    ' assigned without a type test.
                    Dim recitem As ReconciliationItem = row.Tag

                    If recitem.AutoRecItemID = autorecitemID Then
                        recitem.AutoRecItemID = 0
                        Exit For
                    End If
                Next
            ElseIf itemType = 1 Then
                For Each row As DataGridViewRow In dgDeposits.AllRows
                    If TypeOf row.Tag Is ReconciliationItem Then
                        Dim recItem As ReconciliationItem = row.Tag

                        If recItem.AutoRecItemID = autorecitemID Then
                            recItem.AutoRecItemID = 0
                            Exit For
                        End If
                    ElseIf TypeOf row.Tag Is ReconciliationDepositSlip Then
                        Dim recItem As ReconciliationDepositSlip = row.Tag

                        If recItem.AutoRecItemID = autorecitemID Then
                            recItem.AutoRecItemID = 0
                            Exit For
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Links the first selected row of the matching grid to the given popup item, then makes sure
    ''' the popup shows it as checked. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub fRecPopup_CreateLink(itemType As Integer, autorecitemID As Integer) Handles fRecPopup.CreateLink
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {itemType, autorecitemID}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If itemType = 0 Then
                If dgChecks.SelectedRows.Count > 0 Then
                    ' The id is set before the cell is ticked. Setting the cell to True raises
                    ' CellValueChanged, and that handler sends SetItemChecked only when it sees a
                    ' non-zero AutoRecItemID.
                    CType(dgChecks.SelectedRows(0).Tag, ReconciliationItem).AutoRecItemID = autorecitemID

                    If xNullFunctions.bNull(dgChecks.GetCellValue(dgChecks.SelectedRows(0), 0), 0, True) = False Then
                        dgChecks.SetCellValue(dgChecks.SelectedRows(0), 0, True)
                    Else
                        For Each glid As Integer In CType(dgChecks.SelectedRows(0).Tag, ReconciliationItem).GLIDS
                            fRecPopup.SetItemChecked(0, autorecitemID, glid, 0)
                        Next
                    End If
                End If
            ElseIf itemType = 1 Then
                If dgDeposits.SelectedRows.Count > 0 Then
                    If TypeOf dgDeposits.SelectedRows(0).Tag Is ReconciliationItem Then
                        CType(dgDeposits.SelectedRows(0).Tag, ReconciliationItem).AutoRecItemID = autorecitemID

                        If xNullFunctions.bNull(dgDeposits.GetCellValue(dgDeposits.SelectedRows(0), 0), 0, True) = False Then
                            dgDeposits.SetCellValue(dgDeposits.SelectedRows(0), 0, True)
                        Else
                            ' As in dgDeposits_CellValueChanged, an item sends only its first GL
                            ' id, while a deposit slip sends its DepositID with a last argument of
                            ' 1.
                            fRecPopup.SetItemChecked(1, autorecitemID, CInt(CType(dgDeposits.SelectedRows(0).Tag, ReconciliationItem).GLIDS.Item(0)), 0)
                        End If
                    ElseIf TypeOf dgDeposits.SelectedRows(0).Tag Is ReconciliationDepositSlip Then
                        CType(dgDeposits.SelectedRows(0).Tag, ReconciliationDepositSlip).AutoRecItemID = autorecitemID

                        If xNullFunctions.bNull(dgDeposits.GetCellValue(dgDeposits.SelectedRows(0), 0), 0, True) = False Then
                            dgDeposits.SetCellValue(dgDeposits.SelectedRows(0), 0, True)
                        Else
                            fRecPopup.SetItemChecked(1, autorecitemID, CType(dgDeposits.SelectedRows(0).Tag, ReconciliationDepositSlip).DepositID, 1)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the popup's current location and size into fRecPopupSettings whenever the popup
    ''' reports a move. Nothing is kept while the settings object is Nothing.
    ''' </summary>
    Private Sub frmRecPopup_FormMoved() Handles fRecPopup.FormMoved
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", False)
        Dim sw = Stopwatch.StartNew()

        Try
            If fRecPopupSettings IsNot Nothing Then
                fRecPopupSettings.FormLocation = fRecPopup.Location
                fRecPopupSettings.FormSize = fRecPopup.Size
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Reads every file in one fixed folder as a ReconciliationSave, deserializing through
    ''' CustomFormatBinder. Each object is written under the same file name in a fixed output folder
    ''' by a formatter with no binder set, and an existing file of that name is overwritten by
    ''' FileMode.Create.
    ''' </summary>
    Sub TransLateRecFiles()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", False)
        Dim sw = Stopwatch.StartNew()

        Try
            Try
                Dim foldername As String = "C:\Users\jdoe\Desktop\CLIENT DOCUMENTS\ClientA\Originals"
                Dim savelocation As String = "C:\Users\jdoe\Desktop\CLIENT DOCUMENTS\ClientA\Translated\"

                Dim root As DirectoryInfo = New DirectoryInfo(foldername)
                Dim files As FileInfo() = root.GetFiles()
                For Each f As FileInfo In files
                    Dim fs As New FileStream(f.FullName, FileMode.Open, FileAccess.Read)
                    Dim foFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter() With {.Binder = New CustomFormatBinder}
                    Dim rs As ReconciliationSave = Nothing
                    ' The Finally closes the input stream even when deserialization fails, and
                    ' that failure still propagates and ends the loop. Files already written by
                    ' then stay in place.
                    Try
                        rs = foFormatter.Deserialize(fs)
                    Finally
                        fs.Flush()
                        fs.Close()
                        fs.Dispose()
                    End Try

                    ' savelocation ends with a backslash, so plain concatenation with f.Name gives
                    ' a valid path.
                    fs = New FileStream((savelocation & f.Name), FileMode.Create, FileAccess.ReadWrite)
                    foFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                    foFormatter.Serialize(fs, rs)
                    fs.Flush()
                    fs.Close()
                    fs.Dispose()
                Next
            Catch ex As Exception
                Throw
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the statement picked in frmSelectBankStatement for this account. The Ctrl key state is
    ''' read when the button is clicked, before the dialog opens, so holding Ctrl on the click
    ''' selects the demo path no matter what happens afterwards.
    ''' </summary>
    Private Sub btnViewBankStatement_Click(sender As Object, e As EventArgs) Handles btnViewBankStatement.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim fsbs As New frmSelectBankStatement(mAccountID)
            Dim bUseGIATest As Boolean = My.Computer.Keyboard.CtrlKeyDown
            ' The account is loaded before the dialog opens, but only DownloadBankStatement uses
            ' it.
            Dim Acct As Common_Objects.Account = Common_Objects.CommonFunctions.GetAccount(mAccountID, Globals.DT)

            If fsbs.ShowDialog() = DialogResult.OK Then
                If Not bUseGIATest Then
                    ' Only the first matching source is used, so an account that is both an
                    ' integration partner and QUAVENO goes through DownloadBankStatement. If none
                    ' match, OK does nothing.
                    If Common_Objects.CommonFunctions.IsBankIntegrationPartner(mAccountID) Then
                        DownloadBankStatement(fsbs.SelectedStatementID, fsbs.SelectedStatementDate, fsbs.BankAccountNumber, Acct)
                    ElseIf Common_Objects.CommonFunctions.BankIsQUAVENO(mAccountID, False) Then
                        GetQUAVENOStatement(fsbs.SelectedStatementDate, fsbs.BankAccountNumber)
                    ElseIf Common_Objects.CommonFunctions.BankIsELMENIA(mAccountID) Then
                        GetELMENIAStatement(fsbs.SelectedStatementDate, fsbs.BankAccountNumber)
                    ElseIf Common_Objects.CommonFunctions.HasBankStatements(mAccountID) Then
                        ' Only this source converts SelectedStatementID to an Integer. The first
                        ' branch passes the id and the account unchanged.
                        GetBankStatement(CInt(fsbs.SelectedStatementID))
                    End If
                Else
                    ' The demo file name joins month, day and year without zero padding. For the
                    ' same year, month 1 with day 12 and month 11 with day 2 both give the same
                    ' name. A missing file is silently ignored.
                    Dim Filepath As String = Application.StartupPath + "\Demo\Statement_" + fsbs.SelectedStatementDate.Month.ToString + fsbs.SelectedStatementDate.Day.ToString + fsbs.SelectedStatementDate.Year.ToString + ".pdf"
                    If File.Exists(Filepath) Then
                        Process.Start(Filepath)
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Imports a bank's auto-reconciliation file for this account: the user picks the file and its
    ''' bank format, the file's items are stored for the account up to the statement date, and the
    ''' form is reloaded so the new items can be matched. A file that cannot be read is reported and
    ''' nothing is reloaded.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim filePath As String
            Using dlg As New OpenFileDialog With {.Title = "Import Auto-Reconciliation File", .Filter = "All Files (*.*)|*.*", .CheckFileExists = True}
                ' Exit Sub inside the Try still runs the Finally, so cancelled imports are timed
                ' and logged too.
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                filePath = dlg.FileName
            End Using

            Dim formats As New List(Of Common_Objects.ListItem)
            ' Every AutoRecFileType except DataVault is offered by its enum name, with its integer
            ' value as the list id that is cast back below.
            For Each fileType As BelteLin.AutoReconciliation.AutoRecFileType In [Enum].GetValues(GetType(BelteLin.AutoReconciliation.AutoRecFileType))
                If fileType <> BelteLin.AutoReconciliation.AutoRecFileType.DataVault Then formats.Add(New Common_Objects.ListItem(fileType.ToString(), CInt(fileType)))
            Next
            Dim fFormat As New frmSelectFromList(formats, False, "Auto-Reconciliation File", "Please select the bank format of the file:")
            ' The import goes ahead only if the format dialog returns OK and also reports
            ' ISValidated.
            If fFormat.ShowDialog(Me) <> DialogResult.OK OrElse Not fFormat.ISValidated Then Exit Sub

            Dim erMsg As String = ""
            Dim autoRec As New BelteLin.AutoReconciliation(SharedObjects.Globals.gUsr)
            Cursor = Cursors.WaitCursor
            ' The message shown on failure is whatever erMsg holds after this call. The current
            ' client id is passed both on its own and as the only member of a client id list.
            Dim imported As Boolean = autoRec.ProcessAutoRecFile(filePath, CType(fFormat.SelectedID, BelteLin.AutoReconciliation.AutoRecFileType), mClientID, mAccountID, dtpStatementDate.Value,
                                                                 Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, New List(Of Integer) From {mClientID}, erMsg)
            ' The wait cursor is reset here on a normal return and in the Catch when an exception
            ' occurs, so it never stays on after the import.
            Cursor = Cursors.Default
            If Not imported Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' The form is reloaded only after a successful import, so the grids and popup are
            ' rebuilt with the newly stored items.
            LoadForm()
        Catch ex As Exception
            Cursor = Cursors.Default
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
End Class
