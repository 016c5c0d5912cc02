' Builds the acceptance alert for accounting requests, moves grid, label and dialog updates onto
' the UI thread, and handles the BackgroundWorker events that load the ledger, load transaction
' detail and open a check image. Every method uses the same pattern: MethodTimeLogger.Enter, a
' Stopwatch, Fault logging followed by a rethrow, and a Finally that logs the elapsed time. The
' ledger-load completion handler selects the last visible row, closes fStatus, copies the final
' balance into dgTAccts and clears bIsReloading. The detail-load completion handler shows fView
' modally and then calls ReloadThisTransactionAccount when the reversal display flag changed or
' the dialog asks for a reload. The members share ARTCollection, SourceDT, RowVisibility,
' mRowToSelect and the fStatus and fView forms.
Imports APClasses.ARTRANSACTIONDAL
Imports APClasses.LinkTransactionToCheckDAL
Imports Common_Objects
Imports Common_Objects.CommonFunctions
Imports System.Reflection
Imports System.Threading

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements Telmevia.AP.BLL.ITransactionAccountView

    ''' <summary>
    ''' Builds the alert text from a prefix chosen by request type, then the client (only when
    ''' mClientName is not empty) and the unit account number. For example, Refund with client "C1"
    ''' and account "123" gives "The refund request  has been accepted for Client: C1 Unit Account:
    ''' 123." A request type outside the five cases gets no prefix, so the text starts with " has
    ''' been accepted".
    ''' </summary>
    Private Sub SendResponseAlert(ByVal iARTransactionID As Integer, ByVal eRequestType As AlmeVo.Enums.AccountingRequestTypes)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {iARTransactionID, eRequestType}, False)
        ' The stopwatch is stopped and logged in Finally, so the timing is recorded whether the
        ' body succeeds or throws.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim oAlert As New Alerts.Alert
            oAlert.AlertDate = System.DateTime.Now
            ' The event type is AREntryReceipt for every request type; only the text and
            ' RequestType change.
            oAlert.AlertEventType = AlmeVo.Enums.AlertEventTypes.AREntryReceipt
            Dim sAlertText As String = ""
            Select Case eRequestType
                Case AlmeVo.Enums.AccountingRequestTypes.Correction
                    sAlertText &= "The correction request "
                Case AlmeVo.Enums.AccountingRequestTypes.NewEntry
                    sAlertText &= "The new entry request "
                Case AlmeVo.Enums.AccountingRequestTypes.Refund
                    sAlertText &= "The refund request "
                Case AlmeVo.Enums.AccountingRequestTypes.Reversal
                    sAlertText &= "The reversal request "
                Case AlmeVo.Enums.AccountingRequestTypes.Review
                    sAlertText &= "The review request "
            End Select
            ' mCurUnitAccount must be set before this runs, because dereferencing Nothing here is
            ' logged as a fault and rethrown to the caller.
            sAlertText &= " has been accepted for " &
                    IIf(mClientName <> "", "Client: " & mClientName & " ", " ") &
                    "Unit Account: " & mCurUnitAccount.AccountNumber & "."
            oAlert.AlertText = sAlertText
            oAlert.RequestType = eRequestType
            oAlert.ARTransactionID = iARTransactionID
            oAlert.SourceType = AlmeVo.Enums.AlertSourceTypes.Request
            oAlert.RequestType = eRequestType
            Globals.AlertEngine.ProcessAlert(oAlert, False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            ' A bare Throw keeps the original stack trace, so callers see the real failure after
            ' it has been logged.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#Region "Thread Safe Calls"

    Private Delegate Sub DEL_ClearDGMain()
    ''' <summary>
    ''' Only the cached mHiddenRowsSource and mAllRowsSource references are cleared; the grid
    ''' control itself is not touched.
    ''' </summary>
    Private Sub ClearDGMain_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.dgMain.InvokeRequired Then
                ' Passing this same method as the delegate makes it run again on the UI thread,
                ' where InvokeRequired is False and the Else branch runs. Enter and Log are
                ' therefore written once on each thread.
                Dim dlg As New DEL_ClearDGMain(AddressOf ClearDGMain_THREADSAFE)
                Try
                    Me.dgMain.Invoke(dlg)
                Catch ex As Exception
                    'app is closing - ignore any errors here
                End Try

            Else
                mHiddenRowsSource = Nothing
                mAllRowsSource = Nothing
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Delegate Sub DEL_SetlblTodaysBalanceText(ByVal sText As String, ByVal bVisible As Boolean)
    Private Sub SetlblTodaysBalance_THREADSAFE(ByVal sText As String, ByVal bVisible As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sText, bVisible}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' If the caller is on another thread, this marshals through the form.
            If Me.lblTodaysBal.InvokeRequired Then
                Dim dlg As New DEL_SetlblTodaysBalanceText(AddressOf SetlblTodaysBalance_THREADSAFE)
                ' Invoke is synchronous, so the calling worker thread blocks until the label text
                ' and visibility have been applied.
                Me.Invoke(dlg, New Object() {sText, bVisible})
            Else
                Me.lblTodaysBal.Text = sText
                Me.lblTodaysBal.Visible = bVisible
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Delegate Sub DEL_ClearDGSelection()
    Private Sub ClearDGSelection_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.dgMain.InvokeRequired Then
                Dim dlg As New DEL_ClearDGSelection(AddressOf ClearDGSelection_THREADSAFE)
                ' Unlike ClearDGMain_THREADSAFE, a failure from Invoke here is not swallowed; it
                ' reaches the outer Catch and is rethrown.
                Me.Invoke(dlg)
            Else
                gvmain.ClearSelection()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Delegate Sub DEL_RefreshMe()
    Private Sub RefreshForm_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.InvokeRequired Then
                Dim dlg As New DEL_RefreshMe(AddressOf RefreshForm_THREADSAFE)
                Me.Invoke(dlg)
            Else
                Try        ' <- Wrapped next 3 lines in a Try-Catch block because the last few bugs in production were related to this
                    ' ResumeLayout comes before the two Refresh calls so that the grid lays out
                    ' again before it is repainted.
                    Me.dgMain.ResumeLayout()
                    Me.dgMain.Refresh()
                    Me.Refresh()    '<- Called Me.Refresh in case object called from External 
                Catch ex As Exception
                    ' Ignore error -  actual causes unknown but this was added to prevent errors we were receiving in production from crashing the app 
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub


    Private Delegate Sub DEL_ShowFrmView()
    Private Sub ShowFRMView_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.fView.InvokeRequired Then
                Dim dlg As New DEL_ShowFrmView(AddressOf ShowFRMView_THREADSAFE)
                Me.Invoke(dlg)
            Else
                ' ShowDialog blocks until fView closes, and only a Yes result reselects a row.
                If Me.fView.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                    Dim iId As Integer = CInt(Me.fView.SelectedARTransactionID)
                    ' The loop does not exit on a match, so if several transactions share the ID,
                    ' each one reselects and clicks View, and the last match wins.
                    For Each oTrans As ARTransaction In ARTCollection
                        If oTrans.ID = iId Then
                            Me.gvmain.ClearSelection()
                            ' The position returned by IndexOf is used as the grid row handle,
                            ' which assumes the grid rows are in the same order as ARTCollection.
                            Me.gvmain.SelectRow(ARTCollection.IndexOf(oTrans))
                            ' PerformClick raises the View button's Click event, so that handler
                            ' runs again for the row just selected.
                            Me.tsbView.PerformClick()
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Delegate Sub DEL_ShowFrmEdit()

    Private Sub ShowFRMEdit_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.fEdit.InvokeRequired Then
                Dim dlg As New DEL_ShowFrmEdit(AddressOf ShowFRMEdit_THREADSAFE)
                ' The call is marshalled through fEdit itself rather than through the form, which
                ' is what ShowFRMView_THREADSAFE does.
                Me.fEdit.Invoke(dlg)
            Else
                If Me.fEdit.ShowDialog = System.Windows.Forms.DialogResult.Yes Then
                    Dim iId As Integer = CInt(Me.fView.SelectedARTransactionID)
                    For Each oTrans As ARTransaction In ARTCollection
                        If oTrans.ID = iId Then
                            Me.gvmain.ClearSelection()
                            Me.gvmain.SelectRow(ARTCollection.IndexOf(oTrans))
                            Me.tsbView.PerformClick()
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Delegate Sub DEL_Close()
    Private Sub StatusForm_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Does nothing when fStatus was never created; otherwise it closes fStatus on that
            ' form's own thread.
            If Not fStatus Is Nothing Then
                If Me.fStatus.InvokeRequired Then
                    Dim dlg As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                    Me.fStatus.Invoke(dlg)
                Else
                    Me.fStatus.Close()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
#End Region 'Thread Safe Calls

#Region "Delegate Subs to LoadThisTransactionAccount on BackgroundWorker"
    ''' <summary>
    ''' Runs on a worker thread, so any control access inside LoadThisTransactionAccount has to go
    ''' through the marshalling helpers above. A rethrown exception is captured by the
    ''' BackgroundWorker and reported in RunWorkerCompleted through e.Error.
    ''' </summary>
    Private Sub bwLoadTransactions_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadTransactions.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadThisTransactionAccount()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Raised back on the UI thread, so controls are used directly here. e.Error is not inspected,
    ''' so these steps run even when the load failed.
    ''' </summary>
    Private Sub bwLoadTransactions_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadTransactions.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' -1 means no row was selected; it remains -1 when SourceDT is empty or no row is
            ' visible.
            mRowToSelect = -1
            Try
                If Not Me.SourceDT Is Nothing AndAlso Me.SourceDT.Rows.Count > 0 Then
                    ' Scans backward to find the last visible row. For example, RowVisibility
                    ' {True, True, False} skips index 2, then selects and scrolls to index 1 and
                    ' sets mRowToSelect to 1.
                    For i As Integer = Me.RowVisibility.Count - 1 To 0 Step -1
                        If Me.RowVisibility.Item(i) Then
                            gvmain.SelectRow(i)
                            gvmain.FocusedRowHandle = i
                            Me.gvmain.MakeRowVisible(i)
                            mRowToSelect = i
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                'do nothing - ignore scrolling error
            End Try
            ' fStatus is closed directly here without the Nothing check used in
            ' StatusForm_THREADSAFE.
            Me.fStatus.Close()
            Try
                ' Column 2 of the selected account row receives the Balance of the last SourceDT
                ' row. An empty table, or no selected row, makes this throw, and the inner Catch
                ' ignores it.
                If dgTAccts.Visible Then
                    Try
                        'Wrapped in Try...Catch in case user clicked on header row
                        Me.dgTAccts.SetCellValue(Me.dgTAccts.SelectedRows(0), 2, Me.SourceDT.AsEnumerable()(Me.SourceDT.Rows.Count - 1).Item("Balance"))
                    Catch ex As Exception
                        'ignore error
                    End Try
                End If
            Catch ex As Exception

            End Try
            ' Cleared only after selection and the balance update, so bIsReloading stays True
            ' until the loaded data has been shown.
            Me.bIsReloading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub bwLoadDetail_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadDetail.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Like the ledger load, LoadDetailsThreaded runs off the UI thread, and its exception
            ' is reported in RunWorkerCompleted.
            LoadDetailsThreaded()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub bwLoadDetail_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadDetail.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The status form is hidden and closed before the modal view dialog opens, so the two
            ' never show together.
            Me.fStatus.Visible = False
            Me.fStatus.Close()
            ' Already on the UI thread here, so the helper calls ShowDialog directly, and this
            ' handler waits until fView closes.
            ShowFRMView_THREADSAFE()
            ' Uses the first selected row handle as the ARTCollection index; if nothing is
            ' selected, the exception is logged and rethrown.
            Dim oTrans As ARTransaction = ARTCollection.Item(Me.gvmain.GetSelectedRows(0))
            ' Keeps the previous flag so the code can tell whether the dialog changed it.
            Dim bChanged As Boolean = oTrans.ShowReversal
            ' The flag is True only when the checkbox is checked and the transaction is reversed
            ' or has a ReversalID above 0. For example, Checked with Reversed False and ReversalID
            ' 0 gives False. And and Or evaluate every operand.
            oTrans.ShowReversal = Me.fView.chkShowReversal.Checked And (oTrans.Reversed Or oTrans.ReversalID > 0)
            ' A reload happens when the reversal display flag flipped or when fView reports
            ' NeedToReload; otherwise the grid is left as it is.
            If bChanged <> oTrans.ShowReversal Or fView.NeedToReload Then
                ReloadThisTransactionAccount()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' The transaction comes in through e.Argument. This runs off the UI thread, and each call
    ''' replaces the shared talbero instance.
    ''' </summary>
    Private Sub bwViewCheck_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckQUAVENO.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' The caller must pass an ARTransaction to RunWorkerAsync, or the cast fails and the
            ' error is rethrown.
            Dim oTrans As ARTransaction = CType(e.Argument, ARTransaction)
            Dim iCheckDocumentID As Integer = 0
            Dim sError As String = ""
            Dim sSQL As String = ""
            sSQL = "SELECT DocumentID FROM LinkARTransactionToLockboxDocument WHERE ARTransactionID = " &
                AlmeVo.xNullFunctions.iNull(oTrans.ID, 1, True) &
                " AND DocType = 0 AND IsDeleted = 0"
            ' The lookup fills iCheckDocumentID. The error text returned in sError is not examined
            ' here.
            Globals.DT.SelectScalarInteger(sSQL, iCheckDocumentID, sError)
            ' Demo mode continues even when no linked document was found, so ViewCheck can be
            ' called with document ID 0.
            If iCheckDocumentID > 0 Or bDemoMode Then
                Dim sUserName As String = ""
                Dim sPassword As String = ""
                Dim sInstitution As String = ""
                ' GetPPBIAPIInfo fills the three credential strings for this transaction.
                GetPPBIAPIInfo(0, oTrans.ID, sUserName, sPassword, sInstitution)
                ' The password and institution must both be non-empty to continue; the user name
                ' is not checked.
                If sPassword <> "" And sInstitution <> "" Then
                    talbero = New QUAVENO.Integration(sUserName, sPassword, sInstitution)
                    ' The check is shown with the ARCheck type, using the document ID and the demo
                    ' flag found above.
                    talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.ARCheck, iCheckDocumentID, bDemoMode, Nothing)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#End Region

End Class
