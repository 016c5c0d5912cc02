' Partial form code for central disbursing. It opens settings, account-number and report dialogs,
' enables the edit and view buttons to match the grid selection, and turns a confirmed transfer
' preview into posted payments. The transfer flow saves the preview's report HTML first. It then
' groups the selected child payments into phantom invoices per payee and posts each one under a
' shared token. Finally it merges duplicate GL entries, posts them, and validates the token,
' rolling back on any failure. Every method here uses the same wrapper: it logs entry with its
' arguments, times the body, logs and rethrows faults, and logs elapsed milliseconds in Finally.
Imports CaliberData
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports System.Reflection
Imports CaliberPrinting
Imports System.Data.OleDb
Imports CommonObjects
Imports Common_Objects
Imports AlmeVo
Imports APVBCheckPrinting
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Data.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraSpellChecker.Parser
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTab

Partial Public Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "


#End Region

#Region " Functions and Subroutines "


    ''' <summary>
    ''' Builds the row values for a pending payment: the payee name and the amount formatted as
    ''' currency with a dollar sign, in that order. Each field passes through the null helpers
    ''' before it is used.
    ''' </summary>
    Private Function LoadPendingPaymentDGR(ByVal dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", dr)
        Dim sw = Stopwatch.StartNew

        Try
            Dim Values As New ArrayList
            Values.Add(AlmeVo.xNullFunctions.sNull(dr("PayeeName"), 0, True))
            Values.Add(Functions.FormatCurrency(AlmeVo.xNullFunctions.decNull(dr("Amount"), 0, True), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            Return Values.ToArray(GetType(Object))

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            ' A bare Throw rethrows the same exception with its stack trace intact, after the
            ' fault has been logged.
            Throw
        Finally
            sw.Stop()
            ' Runs on success and on failure, so the elapsed time is always logged.
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Function

    Private Sub CloseForm()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing")
        Dim sw = Stopwatch.StartNew

        Try
            ' When the form is shown with ShowDialog, setting DialogResult closes it and returns
            ' Cancel to the caller.
            Me.DialogResult = DialogResult.Cancel

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub


    Private Sub CentralDisbursingSettings()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing")
        Dim sw = Stopwatch.StartNew

        Try
            ' Shown modally, so the call blocks until the settings dialog closes; nothing is read
            ' back from it.
            Dim frm As New frmCentralDisbursingSettings
            frm.ShowDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub VendorClientAccountNumbers()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing")
        Dim sw = Stopwatch.StartNew

        Try
            ' Modal as well, and no result from the dialog is used.
            Dim frm As New frmCDVendorClientAccountNumbers
            frm.ShowDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub


    Private Sub PriorTransferReports()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing")
        Dim sw = Stopwatch.StartNew

        Try
            ' Opens the reports dialog modally and ignores its result.
            Dim frm As New frmCDReports
            frm.ShowDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", sender, e)
        Dim sw = Stopwatch.StartNew

        Try
            ' Reuses the view button's click handling, so a double-click and the toolbar take the
            ' same path.
            tsbViewDX.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", sender, e)
        Dim sw = Stopwatch.StartNew

        Try
            ' Edit and View are enabled only while at least one grid row is selected, and are
            ' disabled again when the selection empties.
            If dgMain.SelectedRows.Count > 0 Then
                tsbEditDX.Enabled = True
                tsbViewDX.Enabled = True
            Else
                tsbEditDX.Enabled = False
                tsbViewDX.Enabled = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", sender, e)
        Dim sw = Stopwatch.StartNew

        Try
            ' The menu item and any other caller share the same Open routine.
            Open()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", sender, e)
        Dim sw = Stopwatch.StartNew

        Try
            ' The menu item delegates to the shared Edit routine.
            Edit()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub


    Private Sub btnViewTransfers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnViewTransfers.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", sender, e)
        Dim sw = Stopwatch.StartNew

        Try
            ' The inner Try shows any exception in a message box and does not rethrow it. The
            ' outer catch therefore only logs failures raised by the inner handlers themselves.
            Try

                Dim sSQL As String = ""
                ' The preview receives the form's dataset and the hidden GL expense account ID. It
                ' returns the chosen parent transfer objects, the transfer date and the report
                ' HTML.
                Dim frm As New frmCDTransferPreview(mDS, mHiddenGLExpenseAccountID)

                If frm.ShowDialog = DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor paint before the long posting work starts.
                    Application.DoEvents()
                    Dim ParentObjects As ArrayList = frm.TransferObjects
                    Dim TransferDate As Date = frm.TransferDate
                    Dim PhantomInvoices As New ArrayList
                    Dim Error_String As String = ""

                    If ParentObjects.Count > 0 Then
                        ' The report is saved only when at least one parent was chosen, and before
                        ' anything is posted. If the save fails, the method exits before any
                        ' phantom is built; the inner Finally still restores the cursor.
                        Dim parms As OleDbParameter() = {BuildParam.BuildParam(OleDbType.LongVarChar, frm.ReportHTML, "@CDReportHTML", ParameterDirection.Input), BuildParam.BuildParam(OleDbType.Date, DateTime.Now, "@CDReportDate", ParameterDirection.Input)}
                        Globals.DT.ExecuteSP("[SaveCDReport]", parms, Error_String)
                        If Error_String <> "" Then
                            MsgBox(Error_String, vbExclamation, gBrandName)
                            Exit Sub
                        End If
                    End If

                    ' Groups parents by payee. Take two parents for payee ID 7, type V, both with
                    ' CombinePayments True: they share one phantom. If either has CombinePayments
                    ' False, the second gets its own phantom. A phantom created with
                    ' CombinePayments False is never matched again.
                    For Each ParentTP As ParentTransferObject In ParentObjects


                        Dim pi As PhantomInvoice = Nothing
                        For Each V As PhantomInvoice In PhantomInvoices
                            ' If invoice PayeeID is the same as the one being analyzed, and ParentTP allows combine payments of children, .
                            If V.PayeeID = ParentTP.PayeeID1 And
                               V.PayeeType = ParentTP.PayeeType And
                               ParentTP.CombinePayments And
                               V.CombinePayments Then

                                pi = V
                                Exit For
                            End If
                        Next

                        ' Check whether this ParentTP already has a corresponding Phantom
                        If pi Is Nothing Then
                            pi = New PhantomInvoice
                            pi.CombinePayments = ParentTP.CombinePayments
                            pi.PayeeID = ParentTP.PayeeID1
                            pi.PayeeType = ParentTP.PayeeType
                            pi.HiddenExpenseGLAccountID = ParentTP.HiddenExpenseGLAccountID
                            pi.TransferDate = TransferDate
                            PhantomInvoices.Add(pi)
                        End If

                        'Add in all child items
                        For Each dgr As DataGridViewRow In ParentTP.ChildRows
                            ' Each child row's Tag must hold a ChildTransferObject. Unselected
                            ' children are skipped, and the parent's client and CD AP account IDs
                            ' are copied onto each child item.
                            Dim cto As ChildTransferObject = dgr.Tag
                            If cto.Selected Then
                                Dim pci As New PhantomChildItem
                                pci.Amount = cto.Amount
                                pci.ClientID = ParentTP.ClientID
                                pci.ClientCDAPAccountID = ParentTP.ClientCDAPGLAccountID
                                pci.PaymentID = cto.PaymentID
                                pci.InvoiceNumber = cto.InvoiceNumber
                                pi.ChildItems.Add(pci)
                            End If
                        Next
                        ' The phantom's Amount accumulates the Total of every parent merged into
                        ' it, whatever children were selected.
                        pi.Amount += ParentTP.Total

                    Next


                    Dim Err_Str As String = ""
                    Dim alTransactionEntries As New ArrayList
                    ' Starts at 0 and is handed to each PostAndSave call along with the shared
                    ' entry list.
                    Dim iTokenID As Integer = 0

                    For Each Phantom As PhantomInvoice In PhantomInvoices
                        ' Every phantom gets the same iTokenID and the same alTransactionEntries
                        ' list. The loop stops at the first failure, rolls back what the token
                        ' holds, and PostGLEntries is never reached in that case.
                        If Not Phantom.PostAndSave(iTokenID, alTransactionEntries, Err_Str) Then
                            MsgBox(Err_Str, vbExclamation, gBrandName)
                            ' A rollback is attempted only when the token is positive.
                            If iTokenID > 0 Then
                                Globals.DT.ExecuteSQL("EXEC RollbackGLTransactions " & xNullFunctions.iNull(iTokenID), Err_Str)
                            End If
                            Me.Cursor = Cursors.Default
                            Application.DoEvents()
                            Exit Sub
                        End If
                    Next

                    ' No GL work happens when posting produced no entries.
                    If alTransactionEntries.Count > 0 Then

                        'Scan for duplicate gl entries and add them together
                        Dim al_GLTrans As New ArrayList
                        ' Entries with the same debit flag, account and cost center are summed
                        ' into the first one kept, by changing its Amount. For example, debit
                        ' 100/5 for 50 and debit 100/5 for 25 become one entry of 75, while a
                        ' credit to 100/5 stays separate. The kept list never holds two matching
                        ' entries, so at most one match adds per pass.
                        For Each xGL As GeneralLedgerEntry In alTransactionEntries
                            Dim bFound As Boolean = False
                            For Each cGL As GeneralLedgerEntry In al_GLTrans
                                If cGL.Debit = xGL.Debit And cGL.AccountID = xGL.AccountID And cGL.CostCenterID = xGL.CostCenterID Then
                                    cGL.Amount += xGL.Amount
                                    bFound = True
                                End If
                            Next
                            If bFound = False Then
                                al_GLTrans.Add(xGL)
                            End If
                        Next
                        alTransactionEntries = al_GLTrans

                        'GL entries
                        If Not Globals.DT.PostGLEntries(alTransactionEntries, Err_Str) Then
                            MsgBox(Err_Str, vbExclamation, gBrandName)
                            Globals.DT.ExecuteSQL("EXEC RollbackGLTransactions " & xNullFunctions.iNull(iTokenID), Err_Str)
                            Exit Sub
                        End If

                        ' Validation runs only after the GL entries posted.
                        If Not Globals.DT.ValidateAndConfirmToken(iTokenID, False, Err_Str) Then
                            sSQL = "EXEC RollbackGLTransactions " & xNullFunctions.iNull(iTokenID)
                            ' Cleared first, so any message checked below comes from the rollback
                            ' alone and not from validation.
                            Err_Str = ""
                            Globals.DT.ExecuteSQL(sSQL, Err_Str)
                            If Err_Str <> "" Then
                                MsgBox("There was an error validating this transaction and it could not be rolled back.  " & Err_Str,
                           vbExclamation, gBrandName)
                                Exit Sub
                            End If
                            MsgBox("There was an error validating this transaction and it has been rolled back.  The process will be aborted.",
                           vbInformation, gBrandName)
                            Exit Sub
                        End If



                    End If

                End If

                ' Reloads after a successful run and also after the preview is cancelled. It is
                ' skipped on every Exit Sub path above and when an exception is caught.
                LoadAccounts()


            Catch Ex As Exception
                ' Exceptions are shown to the user here and end the inner block without reaching
                ' the outer fault logging.
                MsgBox(Ex.Message, vbExclamation, gBrandName)
            Finally
                ' Runs on every exit from the inner Try, including each Exit Sub, so the cursor
                ' never stays as the wait cursor.
                Me.Cursor = Cursors.Default
                Application.DoEvents()
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try


    End Sub


    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Central Disbursing", sender, e)
        Dim sw = Stopwatch.StartNew

        Try
            ' Closing goes through CloseForm, so the form returns Cancel whether it is closed from
            ' this button or from elsewhere.
            CloseForm()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

#End Region 'Form Functions

End Class
