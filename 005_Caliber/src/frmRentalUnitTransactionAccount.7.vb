' Holds the part of the ledger form that raises an alert when an accounting request is accepted,
' that moves grid, label and dialog work onto the UI thread, and that runs the BackgroundWorker
' handlers. bwLoadTransactions_DoWork calls LoadThisTransactionAccount on a worker thread. Its
' RunWorkerCompleted handler then selects the last visible row, closes fStatus and copies the last
' running balance into dgTAccts. The two check-viewing workers get the selected ARTransaction
' through e.Argument. Every method shown uses the same pattern: an Enter call, then a Stopwatch,
' then Fault-and-rethrow in Catch and Log in Finally.
Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports Alerts
Imports Caliber.Global
Imports Common_Objects.CommonFunctions
Imports Caliber.Common_Objects
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports QUAVENO.Integration.QUAVENOCheckTypes
Imports Integrations.Banking


Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds the alert text from three parts and hands the alert to AlertEngine.ProcessAlert. The
    ''' parts are a prefix chosen by request type, an optional client part and the unit account
    ''' number. For a Refund with an empty mClientName and account 1001, the text is "The refund
    ''' request", then "has been accepted for", then "Unit Account: 1001.".
    ''' </summary>
    Private Sub SendResponseAlert(iARTransactionID As Integer, eRequestType As AccountingRequestTypes)
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {iARTransactionID, eRequestType})

        Dim timer = Stopwatch.StartNew
        Try
            Dim _Alert As New Alert
            _Alert.AlertDate = Date.Now
            _Alert.AlertEventType = AlertEventTypes.ARTransaction
            Dim sAlertText As String = ""
            ' A request type other than these five leaves the prefix empty, so the text begins
            ' with "has been accepted".
            Select Case eRequestType
                Case AccountingRequestTypes.Correct
                    sAlertText = sAlertText & "The correction request "
                Case AccountingRequestTypes.NewEntry
                    sAlertText = sAlertText & "The new entry request "
                Case AccountingRequestTypes.Refund
                    sAlertText = sAlertText & "The refund request "
                Case AccountingRequestTypes.Reverse
                    sAlertText = sAlertText & "The reversal request "
                Case AccountingRequestTypes.Review
                    sAlertText = sAlertText & "The review request "
            End Select
            ' In VB a Nothing string compares equal to "", so a Nothing client name also takes the
            ' single-space branch and the "Client:" part is left out.
            sAlertText = sAlertText & " has been accepted for " &
                            IIf(mClientName <> "", "Client: " & mClientName & " ", " ") &
                            "Unit Account: " & mCurUnitAccount.AccountNumber & "."
            _Alert.AlertText = sAlertText
            _Alert.RequestType = eRequestType
            _Alert.ARTransactionID = iARTransactionID
            _Alert.SourceType = AlertSourceTypes.ManualEntry
            _Alert.RequestType = eRequestType

            AlertEngine.ProcessAlert(_Alert, False)
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub


#Region "Threadsafe Form Methods "

    ''' <summary>
    ''' When called off the UI thread, the method re-enters itself through dgMain.Invoke. Any
    ''' exception from that marshalled call, such as one raised when the grid has no handle yet, is
    ''' discarded rather than logged.
    ''' </summary>
    Private Sub ClearDGMain_THREADSAFE()
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger")

        Dim timer = Stopwatch.StartNew
        Try
            If dgMain.InvokeRequired Then
                Dim d As New DEL_ClearDGMain(AddressOf ClearDGMain_THREADSAFE)
                Try
                    dgMain.Invoke(d)
                Catch ex As Exception
                End Try
            Else
                ' Dropping both row sources happens only on the UI thread, so no other code
                ' reading these fields on that thread sees them change partway through.
                mHiddenRowsSource = Nothing
                mAllRowsSource = Nothing
            End If
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Text and visibility travel together in one delegate call, so the label is never shown with
    ''' stale text. The argument array must keep the order sText, bVisible to match the signature.
    ''' </summary>
    Private Sub SetlblTodaysBalance_THREADSAFE(ByVal sText As String, ByVal bVisible As Boolean)
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sText, bVisible})

        Dim timer = Stopwatch.StartNew
        Try
            If lblTodaysBal.InvokeRequired Then
                Dim d As New DEL_SetlblTodaysBalanceText(AddressOf SetlblTodaysBalance_THREADSAFE)
                Me.Invoke(d, New Object() {sText, bVisible})
            Else
                lblTodaysBal.Text = sText
                lblTodaysBal.Visible = bVisible
            End If
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub ClearDGSelection_THREADSAFE()
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger")

        Dim timer = Stopwatch.StartNew
        Try
            If dgMain.InvokeRequired Then
                Dim d As New DEL_ClearDGSelection(AddressOf ClearDGSelection_THREADSAFE)
                Me.Invoke(d)
            Else
                ' Selection is cleared on the grid view (gvmain), while the thread check above is
                ' made against the grid control (dgMain).
                gvmain.ClearSelection()
            End If
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Re-invokes itself on the form's thread if needed. On the UI thread it resumes the grid's
    ''' layout logic and repaints the grid and the form. Any error from those three calls is
    ''' ignored, so a failed repaint never reaches the outer Catch.
    ''' </summary>
    Private Sub RefreshForm_THREADSAFE()
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger")

        Dim timer = Stopwatch.StartNew
        Try
            If Me.InvokeRequired Then
                Dim d As New DEL_RefreshMe(AddressOf RefreshForm_THREADSAFE)
                Me.Invoke(d)
            Else
                Try
                    dgMain.ResumeLayout()
                    dgMain.Refresh()
                    Me.Refresh()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub ShowFRMView_THREADSAFE()
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger")

        Dim timer = Stopwatch.StartNew
        Try
            If fView.InvokeRequired Then
                Dim d As New DEL_ShowFrmView(AddressOf ShowFRMView_THREADSAFE)
                Me.Invoke(d)
            Else
                ' ShowDialog blocks until fView closes. Only a Yes result selects a row; other
                ' results leave the grid unchanged.
                If fView.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                    Dim iARTransactionID As Integer = fView.SelectedARTransactionID
                    ' The collection index of the match is used as the grid row handle, so this
                    ' only works while gvmain rows are in ARTCollection order. For example, ID 57
                    ' at index 3 gives SelectRow(3). The loop keeps scanning after a match, so
                    ' every entry with that ID triggers tsbView.
                    For Each ArTrans As Common_Objects.ARTransaction In ARTCollection
                        If ArTrans.ID = iARTransactionID Then
                            gvmain.ClearSelection()
                            gvmain.SelectRow(ARTCollection.IndexOf(ArTrans))
                            tsbView.PerformClick()
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Works like ShowFRMView_THREADSAFE but shows fEdit, marshalling through fEdit itself. After a
    ''' Yes, the ID to select is read from fView.SelectedARTransactionID, not from fEdit.
    ''' </summary>
    Private Sub ShowFRMEdit_THREADSAFE()
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger")

        Dim timer = Stopwatch.StartNew
        Try
            If fEdit.InvokeRequired Then
                Dim d As New DEL_ShowFrmEdit(AddressOf ShowFRMEdit_THREADSAFE)
                fEdit.Invoke(d)
            Else
                If fEdit.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                    Dim iARTransactionID As Integer = fView.SelectedARTransactionID
                    For Each ArTrans As Common_Objects.ARTransaction In ARTCollection
                        If ArTrans.ID = iARTransactionID Then
                            gvmain.ClearSelection()
                            gvmain.SelectRow(ARTCollection.IndexOf(ArTrans))
                            tsbView.PerformClick()
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing fStatus is skipped. Otherwise the status form is closed on its own thread,
    ''' re-invoking this method through fStatus when called from elsewhere.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger")

        Dim timer = Stopwatch.StartNew
        Try
            If Not fStatus Is Nothing Then
                If fStatus.InvokeRequired Then
                    Dim d As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                    fStatus.Invoke(d)
                Else
                    fStatus.Close()
                End If
            End If
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs on a thread-pool thread. An exception is logged and rethrown, and BackgroundWorker then
    ''' passes it to RunWorkerCompleted as e.Error, which the completion handler below does not
    ''' read.
    ''' </summary>
    Private Sub bwLoadTransactions_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadTransactions.DoWork
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, True)

        Dim timer = Stopwatch.StartNew
        Try
            LoadThisTransactionAccount()
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub bwLoadTransactions_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadTransactions.RunWorkerCompleted
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e})

        Dim timer = Stopwatch.StartNew
        Try
            ' -1 is the "no row chosen" value. It remains when SourceDT is Nothing or empty, or
            ' when no entry in RowVisibility is True.
            mRowToSelect = -1

            Try
                If Not SourceDT Is Nothing AndAlso SourceDT.Rows.Count > 0 Then
                    ' Scans backward so that the last visible row is selected, focused and
                    ' scrolled into view. With RowVisibility {True, False, True, False}, index 3
                    ' is skipped and index 2 is chosen, so mRowToSelect becomes 2. RowVisibility
                    ' indexes are used directly as grid row handles.
                    For i As Integer = RowVisibility.Count - 1 To 0 Step -1
                        If RowVisibility.Item(i) = True Then
                            gvmain.SelectRow(i)
                            gvmain.FocusedRowHandle = i
                            gvmain.MakeRowVisible(i)
                            mRowToSelect = i
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

            ' The completed event is raised on the thread that started the worker, so when the
            ' worker was started from the UI thread, fStatus is closed directly without the
            ' _THREADSAFE helper.
            fStatus.Close()
            Try
                If dgTAccts.Visible Then
                    Try
                        ' Writes the Balance of SourceDT's last row into column 2 of dgTAccts'
                        ' first selected row. For a 12-row table that is row index 11. A missing
                        ' selection or an empty table raises an error that is silently ignored.
                        dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 2, SourceDT(SourceDT.Rows.Count - 1).Item("Balance"))
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' DirectCast turns a Nothing argument into Nothing, which the check below reports. An argument
    ''' of another type fails inside DirectCast with its own InvalidCastException.
    ''' </summary>
    Private Sub bwViewCheckIntegratedBank_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwViewCheckIntegratedBank.DoWork
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e})

        Dim timer = Stopwatch.StartNew
        Try
            Dim selectedArt = DirectCast(e.Argument, ARTransaction)
            If selectedArt Is Nothing Then
                Throw New InvalidCastException("Error casting DoWorkEventArgs.Argument to ARTransaction.")
            End If

            ' Only transactions linked to a lockbox record (LockboxRecordID above zero) go on to
            ' fetch an image. All others finish without any message.
            If selectedArt.LockboxRecordID > 0 Then
                Dim lockboxRecord As Common_Objects.LockboxRecord = GetLockboxRecord(selectedArt.LockboxRecordID)

                ' The bank-integration partner is chosen from the bank ID looked up for this
                ' transaction's ID. The factory then returns the integration object for that
                ' partner, which supplies the image download.
                Dim partner As Integrations.Banking.BankIntegrationPartner = GetBankIntegrationPartner(GetBankIdForDebitArAccount(selectedArt.ID))

                Dim integratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(partner)

                Dim checkImage As Integrations.Banking.CheckImage
                ' A download failure is shown on the UI thread, naming the lockbox record's
                ' RefNumber. Exit Sub still runs the Finally block, so the timing is logged and
                ' the error is not rethrown.
                Try
                    checkImage = integratedBank.GetArCheckImage(partner.CustomerId, lockboxRecord.LockboxCode, lockboxRecord.BankAccountNumber.ToString, lockboxRecord.PostingDate, lockboxRecord.GetExternalId)
                Catch ex As Exception
                    dgMain.Invoke(New MethodInvoker(Sub() XtraMessageBox.Show($"Error getting check image for check number {lockboxRecord.RefNumber}.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)))
                    Exit Sub
                End Try

                ' Invoke blocks this worker until the modal frmCheck is closed. A Nothing image
                ' shows no dialog and no message.
                If checkImage IsNot Nothing Then
                    dgMain.Invoke(New MethodInvoker(Sub()
                                                        Dim f As New frmCheck(checkImage)
                                                        f.ShowDialog()
                                                    End Sub))
                End If
            End If
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' The second route to a check image: it resolves the lockbox document linked to the
    ''' transaction and asks the QUAVENO integration to show it.
    ''' </summary>
    Private Sub bwViewCheck_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckQUAVENO.DoWork
        Dim mtl As LoggingService.MethodTimeLogger = Nothing
        mtl.Enter(MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e})

        Dim timer = Stopwatch.StartNew
        Try
            ' e.Argument is an Object and is converted implicitly to ARTransaction here, with no
            ' check for Nothing or a wrong type.
            Dim art As Common_Objects.ARTransaction = e.Argument
            Dim iDocumentID As Integer = 0
            Dim sError As String = ""
            Dim sSql As String = ""
            ' Only link rows with DocType 0 that are not deleted are matched. If none is found,
            ' iDocumentID stays 0 and nothing is shown. sError receives any error text from the
            ' lookup.
            sSql = "SELECT DocumentID FROM LinkARTransactionToLockboxDocument WHERE ARTransactionID = " & iNull(art.ID, 1, True) & " AND DocType = 0 AND IsDeleted = 0"
            Globals.DT.SelectScalarInteger(sSql, iDocumentID, sError)

            If iDocumentID > 0 Then
                Dim sPPBIURL As String = ""
                Dim sQUAVENOAccessToken As String = ""
                Dim sQUAVENOLenderID As String = ""
                ' The URL, token and lender ID start empty and are tested after this call. Both
                ' the token and the lender ID must be non-empty for the viewer to run; otherwise
                ' the method ends quietly.
                GetPPBIAPIInfo(0, art.ID, sPPBIURL, sQUAVENOAccessToken, sQUAVENOLenderID)
                If sQUAVENOAccessToken <> "" And sQUAVENOLenderID <> "" Then
                    ' The talbero field is replaced with a new integration object on each view,
                    ' built from the values just fetched. bDemoMode is passed through to
                    ' ViewCheck.
                    talbero = New QUAVENO.Integration(sPPBIURL, sQUAVENOAccessToken, sQUAVENOLenderID)
                    talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.Lockbox, iDocumentID, bDemoMode, Nothing)
                End If
            End If
        Catch ex As Exception
            mtl.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            mtl.Log(MethodInfo.GetCurrentMethod, timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

End Class
